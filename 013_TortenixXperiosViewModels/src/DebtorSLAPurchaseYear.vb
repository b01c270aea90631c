''' <summary>
''' Holds one purchase's data as a purchase key, a resource group key and description, a quantity, a
''' total and a list of row view models. Each value sits in a private field behind a plain get/set
''' property, with no checks or derived values.
''' </summary>
Public Class DebtorSLAPurchaseYear
    Private _PurchaseID As System.Guid
    Private _ResourceGroup As System.Guid
    Private _ResourceGroupDsc As String
    ''' <summary>
    ''' Accepts any Integer, including zero or negative values, because the setter does no range
    ''' check.
    ''' </summary>
    Private _Quantity As Integer
    ''' <summary>
    ''' Set by callers and not computed from Quantity or from the list.
    ''' </summary>
    Private _TotalCost As Decimal

    ''' <summary>
    ''' Nothing until assigned, and its element type is the same Debtor_SelectSLAPurchaseViewModel
    ''' that DebtorSLAPurchaseTerm lists.
    ''' </summary>
    Private _DebtorSLAPurchaseTermList As List(Of Debtor_SelectSLAPurchaseViewModel)

    Public Property PurchaseID As Guid
        Get
            Return _PurchaseID
        End Get
        Set(value As Guid)
            _PurchaseID = value
        End Set
    End Property

    Public Property ResourceGroup As Guid
        Get
            Return _ResourceGroup
        End Get
        Set(value As Guid)
            _ResourceGroup = value
        End Set
    End Property

    Public Property ResourceGroupDsc As String
        Get
            Return _ResourceGroupDsc
        End Get
        Set(value As String)
            _ResourceGroupDsc = value
        End Set
    End Property

    Public Property Quantity As Integer
        Get
            Return _Quantity
        End Get
        Set(value As Integer)
            _Quantity = value
        End Set
    End Property

    Public Property TotalCost As Decimal
        Get
            Return _TotalCost
        End Get
        Set(value As Decimal)
            _TotalCost = value
        End Set
    End Property

    Public Property DebtorSLAPurchaseTermList As List(Of Debtor_SelectSLAPurchaseViewModel)
        Get
            Return _DebtorSLAPurchaseTermList
        End Get
        Set(value As List(Of Debtor_SelectSLAPurchaseViewModel))
            _DebtorSLAPurchaseTermList = value
        End Set
    End Property
End Class
