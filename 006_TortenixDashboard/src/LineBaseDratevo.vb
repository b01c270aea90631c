''' <summary>
''' Shared by the Dratevo debtor and invoice lines, so both derive account and site references in
''' the same way.
''' </summary>
Friend MustInherit Class LineBaseDratevo
    Inherits Object

#Region " Constructor "
    Friend Sub New(isNewCustomer As Boolean)
        mIsNewCustomer = isNewCustomer
    End Sub
#End Region

#Region " Constants "
    Friend Const PrefixMusSvc As String = "MusSvc"
    Friend Const Separator As String = "/"
#End Region

#Region " Is Customer check "
    Private mIsNewCustomer As Boolean

    Protected Friend ReadOnly Property IsNewCustomer As Boolean
        Get
            Return mIsNewCustomer
        End Get
    End Property
#End Region

#Region " Extract AccountNo "
    ''' <summary>
    ''' Keeps the text before the first "/", e.g. "ABC/AB12CD" gives "ABC". "/AB12CD" gives "none".
    ''' Text with no "/" is returned unchanged.
    ''' </summary>
    Protected Friend Function ExtractAccountNo(ByVal accountNo As String) As String
        ' Are we an existing account
        If accountNo.Contains(Separator) Then
            ' We are using the existing Account No, so take everything apart from the postcode
            Dim parts() As String = accountNo.Split(New Char() {Separator})
            If String.IsNullOrEmpty(parts(0).Trim) Then
                Return "none"
            Else
                Return parts(0).Trim
            End If

        Else
            ' Not used, so just use the account number (this means we should only ever have one sub account)
            Return accountNo
        End If
    End Function
#End Region

#Region " Build Addressref "
    ''' <summary>
    ''' An existing customer whose AccountNo already holds "/" keeps it as the reference. Otherwise
    ''' spaces are removed from the postcode and it is appended, e.g. "ABC" with "AB1 2CD" gives
    ''' "ABC/AB12CD".
    ''' </summary>
    Protected Friend Function BuildAddressRef(ByVal accountNo As String, postCode As String) As Object
        ' Are we using the existing accountNo to define existing addresses
        If accountNo.Contains(Separator) AndAlso Not mIsNewCustomer Then
            ' We are adding an additional address for an existing customer
            Return accountNo
        Else
            Return String.Format("{0}{1}{2}", accountNo, Separator, postCode.Replace(" ", ""))
        End If
    End Function

#End Region

End Class
