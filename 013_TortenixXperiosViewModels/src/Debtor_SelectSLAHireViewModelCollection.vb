' Fetches SLA hire rows for a school, academic year and financial year from the server into a list
' of view models, then regroups the filtered rows two ways for display: by hire and by academic
' term, with costs summed per group. GetItemsAsync calls the proxy and hands the reply to
' LoadListAsync, which rebuilds VmList and refreshes the collection. BuildByYearStructure and
' BuildByTermStructure read VmFilteredList, so they reflect only the rows present when they are
' called and must be rerun after a reload. The label properties supply column headings looked up
' by key through XperiosLanguage.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class Debtor_SelectSLAHireViewModelCollection
Inherits ListBaseViewModelCollection(Of Debtor_SelectSLAHireViewModel)
#Region " Constructors"
''' <summary>
''' Creates a standalone collection with no root or parent view model, marked as not a dependency
''' view model.
''' </summary>
Public Sub New()
    MyBase.New
    IsDependancyViewModel = False
    InitialiseViewModel()
End Sub

''' <summary>
''' Creates a child collection; the root and parent are assigned before InitialiseViewModel is
''' called.
''' </summary>
Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel)
    MyBase.New
    SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    ComplexViewModel = False
    InitialiseViewModel()
End Sub

''' <summary>
''' Creates a view model owned by this collection and assigns the model to it; this method does not
''' append to VmList itself.
''' </summary>
Public Overloads Function Add(ByVal Debtor_SelectSLAHireModel As Models.Debtor_SelectSLAHireModel) As Debtor_SelectSLAHireViewModel
    Dim ReturnViewModel As New Debtor_SelectSLAHireViewModel(Me, True)

    ReturnViewModel.ItemModel = Debtor_SelectSLAHireModel

    Return ReturnViewModel
End Function

#End Region

    Private _DebtorSLAHireByYearList As List(Of DebtorSLAHireYear)
    Public Property DebtorSLAHireByYearList As List(Of DebtorSLAHireYear)
        Get
            Return _DebtorSLAHireByYearList
        End Get
        Set(value As List(Of DebtorSLAHireYear))
            _DebtorSLAHireByYearList = value
        End Set
    End Property
    Private _DebtorSLAHireByTermList As List(Of DebtorSLAHireTerm)
    Public Property DebtorSLAHireByTermList As List(Of DebtorSLAHireTerm)
        Get
            Return _DebtorSLAHireByTermList
        End Get
        Set(value As List(Of DebtorSLAHireTerm))
            _DebtorSLAHireByTermList = value
        End Set
    End Property
    ''' <summary>
    ''' Returns Nothing rather than an empty sequence until BuildByTermStructure has run, so callers
    ''' must check. The query is deferred, so it reflects changes made to the list later.
    ''' </summary>
    Public ReadOnly Property DebtorSLAHireByTermList_Sorted() As IEnumerable(Of DebtorSLAHireTerm)
        Get
            If DebtorSLAHireByTermList IsNot Nothing Then
                Return From x In DebtorSLAHireByTermList
                       Order By x.AcademicYearNo, x.TermNo
            Else
                Return Nothing
            End If
        End Get
    End Property

    Private _TotalCost As Decimal
    Public Property TotalCost As Decimal
        Get
            Return _TotalCost
        End Get
        Set(value As Decimal)
            _TotalCost = value
        End Set
    End Property
    Public ReadOnly Property ResourceGroupDsc_ColLabel() As String
        Get
            Return XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
        End Get
    End Property
    Public ReadOnly Property TotalCost_ColLabel() As String
        Get
            Return XperiosLanguage.GetLanguageString("TotalCost", "Total Cost")
        End Get
    End Property
    Public ReadOnly Property Cost_ColLabel() As String
        Get
            Return XperiosLanguage.GetLanguageString("Cost", "Cost")
        End Get
    End Property
    Public ReadOnly Property HireID_ColLabel() As String
        Get
            Return XperiosLanguage.GetLanguageString("HireID", "HireID")
        End Get
    End Property
    Public ReadOnly Property Quantity_ColLabel() As String
        Get
            Return XperiosLanguage.GetLanguageString("Quantity", "Quantity")
        End Get
    End Property
    Public ReadOnly Property AcademicYearTermDsc_ColLabel() As String
        Get
            Return XperiosLanguage.GetLanguageString("AcademicYearTerm", "Term")
        End Get
    End Property
    Public ReadOnly Property AcademicYearNo_ColLabel() As String
        Get
            Return XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year")
        End Get
    End Property
    Public ReadOnly Property FinancialYearNo_ColLabel() As String
        Get
            Return XperiosLanguage.GetLanguageString("FinancialYearNo", "Financial Year")
        End Get
    End Property
    ''' <summary>
    ''' Replaces any previous result on each call. Sorting by HireID then TermNo keeps each hire's
    ''' rows together, so a group starts only when HireID changes. Example: rows (H1, term 1, cost
    ''' 10), (H1, term 2, cost 15), (H2, term 1, cost 5) give two groups, H1 with total 25 and H2
    ''' with total 5.
    ''' </summary>
    Public Sub BuildByYearStructure()
        DebtorSLAHireByYearList = New List(Of DebtorSLAHireYear)
        ' Nothing for a Guid is Guid.Empty, so the first row with a different HireID opens the
        ' first group.
        Dim LastHireID As Guid = Nothing

        Dim CurrentYear As DebtorSLAHireYear = Nothing
        For Each iResource In From x In VmFilteredList
                              Order By x.HireID, x.TermNo
            If LastHireID <> iResource.HireID Then
                LastHireID = iResource.HireID
                CurrentYear = New DebtorSLAHireYear With _
                        {.HireID = iResource.HireID,
                         .ResourceGroup = iResource.ResourceGroup,
                         .ResourceGroupDsc = iResource.ResourceGroupDsc,
                         .Quantity = Nothing,
                         .TotalCost = 0,
                         .DebtorSLAHireTermList = New List(Of Debtor_SelectSLAHireViewModel)}
                DebtorSLAHireByYearList.Add(CurrentYear)
            End If
            CurrentYear.TotalCost += iResource.Cost
            ' Quantity is overwritten, not summed, so each group keeps the quantity of its last
            ' row in term order.
            CurrentYear.Quantity = iResource.Quantity
            CurrentYear.DebtorSLAHireTermList.Add(iResource)
        Next

    End Sub
    ''' <summary>
    ''' Replaces any previous result on each call. Rows are ordered by AcademicYearNo then TermNo,
    ''' and a new group starts whenever AcademicYearTerm differs from that of the previous row.
    ''' </summary>
    Public Sub BuildByTermStructure()
        DebtorSLAHireByTermList = New List(Of DebtorSLAHireTerm)
        Dim CurrentTerm As DebtorSLAHireTerm = Nothing
        For Each iResource In From x In VmFilteredList
                              Order By x.AcademicYearNo, x.TermNo
            ' AcademicYearTerm is nullable, and <> on nullables yields Nothing when either side is
            ' null, which If treats as False; the HasValue comparison is what separates null from
            ' non-null terms, while adjacent null-term rows fall into one group.
            If CurrentTerm Is Nothing OrElse CurrentTerm.AcademicYearTerm.HasValue <> iResource.AcademicYearTerm.HasValue OrElse CurrentTerm.AcademicYearTerm <> iResource.AcademicYearTerm Then
                CurrentTerm = New DebtorSLAHireTerm With _
                    {.AcademicYearTerm = iResource.AcademicYearTerm,
                     .AcademicYearNo = iResource.AcademicYearNo,
                     .FinancialYearNo = iResource.FinancialYearNo,
                     .AcademicYearTermDsc = iResource.AcademicYearTermDsc,
                     .TermNo = iResource.TermNo,
                     .TotalCost = 0,
                     .Debtor_SelectSLAHireViewModelList = New List(Of Debtor_SelectSLAHireViewModel)}
                DebtorSLAHireByTermList.Add(CurrentTerm)
            End If
            CurrentTerm.TotalCost += iResource.Cost
            CurrentTerm.Debtor_SelectSLAHireViewModelList.Add(iResource)
        Next

    End Sub
#Region " Load Methods "

    Public Async Function GetItemsAsync(ByVal SchoolID As Guid, ByVal AcademicYear As Guid, ByVal FinancialYear As Integer) _
        As Task(Of Core.ServerModelListReplyContext(Of Models.Debtor_SelectSLAHireModel))
        Dim ServerReply As ServerModelListReplyContext(Of Debtor_SelectSLAHireModel)

        ' UseMaster is passed to the proxy constructor.
        ServerReply = Await New DebtorProxy(UseMaster).SelectSLAHireAsync(SchoolID, AcademicYear, FinancialYear)
        Await LoadListAsync(ServerReply)

        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Models.Debtor_SelectSLAHireModel)) As Task

        ' On failure the existing VmList is left unchanged.
        If ServerReply.Success Then
            VmList.Clear()

            For Each iModel In ServerReply.ModelList
                ' Each view model is created and initialised in turn, so the data loads run one
                ' after another rather than concurrently.
                Await New Debtor_SelectSLAHireViewModel(Me, True) With {.ItemModel = iModel}.InitialiseDataloadAsync
            Next

            RaisePropertyChanged("VmList")

        End If
        ' Runs whether or not the reply succeeded and selects the first item.
        RefreshCollectionList(SetCurrentRecordEnum.SetCurrentFirstItem)
    End Function

#End Region

End Class
