''' <summary>
''' Holds the schema diagram for a database extract: the constructor builds a
''' DatabaseSchemaViewModel rooted at the given anchor table, and the property raises a change
''' notification when it is replaced.
''' </summary>
Public Class DatabaseExtractViewModel
    Inherits BaseViewModel
    Private m_DatabaseSchemaViewModel As DatabaseSchemaViewModel
    Public Property DatabaseSchemaViewModel As DatabaseSchemaViewModel
        Get
            Return Me.m_DatabaseSchemaViewModel
        End Get
        Set(value As DatabaseSchemaViewModel)
            If Me.ChangePropertyValue(Me.m_DatabaseSchemaViewModel, value) Then
                RaisePropertyChanged("DatabaseSchemaViewModel")
            End If
        End Set
    End Property

    Public Sub New(ByVal AnchorTable As String)
        DatabaseSchemaViewModel = New DatabaseSchemaViewModel(AnchorTable)

    End Sub
End Class
