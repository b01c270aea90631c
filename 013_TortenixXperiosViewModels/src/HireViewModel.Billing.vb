Partial Public Class HireViewModel

    ''' <summary>
    ''' The hire's billing contact is its debtor: its address and names as the debtor's lookup holds
    ''' them (LoadLookupDebtorAsync); Nothing while that lookup is not loaded.
    ''' </summary>
    Public ReadOnly Property BillingEmail As String
        Get
            Return DebtorViewModel?.LKDebtorViewModel?.Email
        End Get
    End Property

    Public ReadOnly Property BillingFirstName As String
        Get
            Return DebtorViewModel?.LKDebtorViewModel?.FirstName
        End Get
    End Property

    Public ReadOnly Property BillingLastName As String
        Get
            Return DebtorViewModel?.LKDebtorViewModel?.LastName
        End Get
    End Property

End Class
