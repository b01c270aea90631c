''' <summary>
''' Holds one term's data as a nullable term key, year and term numbers, a description, a total and
''' a list of row view models. Each value sits in a private field behind a plain get/set property.
''' No property validates, derives or links values, so callers must fill them consistently
''' themselves.
''' </summary>
Public Class DebtorSLAPurchaseTerm
    ''' <summary>
    ''' Nullable, so a term with no key reads back as Nothing rather than as an empty Guid.
    ''' </summary>
    Private _AcademicYearTerm As System.Guid?
    Private _AcademicYearNo As Integer
    Private _FinancialYearNo As Integer
    Private _TermNo As Integer
    Private _AcademicYearTermDsc As String
    ''' <summary>
    ''' Stored as assigned and never recomputed from the list, so it can differ from the rows if
    ''' only one of them is updated.
    ''' </summary>
    Private _TotalCost As Decimal

    ''' <summary>
    ''' Stays Nothing until assigned, so code that reads the property must check it before
    ''' iterating.
    ''' </summary>
    Private _Debtor_SelectSLAPurchaseViewModelList As List(Of Debtor_SelectSLAPurchaseViewModel)

    Public Property AcademicYearTerm As Guid?
        Get
            Return _AcademicYearTerm
        End Get
        Set(value As Guid?)
            _AcademicYearTerm = value
        End Set
    End Property

    Public Property AcademicYearNo As Integer
        Get
            Return _AcademicYearNo
        End Get
        Set(value As Integer)
            _AcademicYearNo = value
        End Set
    End Property

    Public Property FinancialYearNo As Integer
        Get
            Return _FinancialYearNo
        End Get
        Set(value As Integer)
            _FinancialYearNo = value
        End Set
    End Property

    Public Property TermNo As Integer
        Get
            Return _TermNo
        End Get
        Set(value As Integer)
            _TermNo = value
        End Set
    End Property

    Public Property AcademicYearTermDsc As String
        Get
            Return _AcademicYearTermDsc
        End Get
        Set(value As String)
            _AcademicYearTermDsc = value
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

    Public Property Debtor_SelectSLAPurchaseViewModelList As List(Of Debtor_SelectSLAPurchaseViewModel)
        Get
            Return _Debtor_SelectSLAPurchaseViewModelList
        End Get
        Set(value As List(Of Debtor_SelectSLAPurchaseViewModel))
            _Debtor_SelectSLAPurchaseViewModelList = value
        End Set
    End Property
End Class
