''' <summary>
''' The user as an e-mail addresses them (CoreManagerViewModel.GetUserModelAsync's callers).
''' </summary>
Partial Public Class UserModel

    ''' <summary>
    ''' The user's name: their contact's first and last name.
    ''' </summary>
    Public ReadOnly Property FullName As String
        Get
            Return Trim(ContactModel?.FirstName & " " & ContactModel?.LastName)
        End Get
    End Property

    ''' <summary>
    ''' The user's e-mail address: their contact's.
    ''' </summary>
    Public ReadOnly Property EmailAddress As String
        Get
            Return ContactModel?.Email
        End Get
    End Property

End Class
