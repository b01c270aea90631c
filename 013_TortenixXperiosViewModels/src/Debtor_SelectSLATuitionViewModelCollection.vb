' Loads a debtor's SLA tuition rows from the server into a list of row view models, then regroups
' the filtered rows into two nested summaries for display. GetItemsAsync fetches rows through the
' debtor data proxy, and LoadListAsync rebuilds VmList from a successful reply before the base
' class refreshes the filtered list. BuildByYearStructure and BuildByTermStructure read
' VmFilteredList rather than VmList, and publish their results through DebtorSLATuitionByYearList
' and DebtorSLATuitionByTermList. Both walk a sorted sequence and start a new group whenever a key
' changes, so the sort order is what keeps each group's rows together. The ColLabel properties
' supply localised column headers.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class Debtor_SelectSLATuitionViewModelCollection
	Inherits ListBaseViewModelCollection(Of Debtor_SelectSLATuitionViewModel)

	''' <summary>
	''' Filled by BuildByYearStructure: one DebtorSLATuition per activity plan, each holding its
	''' variation rows.
	''' </summary>
	Private m_DebtorSLATuitionByYearList As List(Of DebtorSLATuition)
	''' <summary>
	''' Filled by BuildByTermStructure: one entry per term, each holding its activity plans and
	''' their variation rows.
	''' </summary>
	Private m_DebtorSLATuitionByTermList As List(Of DebtorSLATuitionTerm)
       ''' <summary>
       ''' The flag is set before InitialiseViewModel runs, so that call sees the final value.
       ''' </summary>
       Public Sub New()
           MyBase.New()
           Me.IsDependancyViewModel = False
           Me.InitialiseViewModel()
       End Sub
       ''' <summary>
       ''' Root and parent are attached before InitialiseViewModel runs; the base parameterless
       ''' constructor is called implicitly by the language here.
       ''' </summary>
       Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)
           MyBase.SetRootViewModel(RootViewModel)
           Me.ParentViewModel = ParentViewModel
           Me.ComplexViewModel = False
           Me.InitialiseViewModel()
       End Sub

       ''' <summary>
       ''' Wraps the given model in a new row view model owned by this collection and returns it to
       ''' the caller.
       ''' </summary>
       Public Function Add(Debtor_SelectSLATuitionModel As Models.Debtor_SelectSLATuitionModel) As Debtor_SelectSLATuitionViewModel
           Dim vm As New Debtor_SelectSLATuitionViewModel(Me, True)
           vm.ItemModel = Debtor_SelectSLATuitionModel
           Return vm
       End Function

       ''' <summary>
       ''' Each header is looked up from XperiosLanguage by key on every read; nothing is cached in
       ''' this class.
       ''' </summary>
       Public ReadOnly Property ActivityPlanDsc_ColLabel As String
           Get
               Return XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
           End Get
       End Property
       Public ReadOnly Property AcademicYearNo_ColLabel As String
           Get
               Return XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year")
           End Get
       End Property
       Public ReadOnly Property FinancialYearNo_ColLabel As String
           Get
               Return XperiosLanguage.GetLanguageString("FinancialYearNo", "Financial Year")
           End Get
       End Property
       ''' <summary>
       ''' This header is looked up with the key "Term", not with the property's own name.
       ''' </summary>
       Public ReadOnly Property AcademicYearTermDsc_ColLabel As String
           Get
               Return XperiosLanguage.GetLanguageString("Term", "Term")
           End Get
       End Property
       Public ReadOnly Property FromDate_ColLabel As String
           Get
               Return XperiosLanguage.GetLanguageString("FromDate", "From Date")
           End Get
       End Property
       Public ReadOnly Property ToDate_ColLabel As String
           Get
               Return XperiosLanguage.GetLanguageString("ToDate", "To Date")
           End Get
       End Property
       Public ReadOnly Property TeacherNames_ColLabel As String
           Get
               Return XperiosLanguage.GetLanguageString("TeacherNames", "Teachers")
           End Get
       End Property
       Public ReadOnly Property TotalCost_ColLabel As String
           Get
               Return XperiosLanguage.GetLanguageString("TotalCost", "Total Cost")
           End Get
       End Property
       Public ReadOnly Property NoOfSessions_ColLabel As String
           Get
               Return XperiosLanguage.GetLanguageString("NoOfSessions", "No Of Sessions")
           End Get
       End Property
       Public ReadOnly Property Duration_ColLabel As String
           Get
               Return XperiosLanguage.GetLanguageString("Duration", "Duration")
           End Get
       End Property
       Public ReadOnly Property StartTime_ColLabel As String
           Get
               Return XperiosLanguage.GetLanguageString("StartTime", "Start Time")
           End Get
       End Property
       Public ReadOnly Property ActivityPlanYear_ColLabel As String
           Get
               Return XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")
           End Get
       End Property
       Public ReadOnly Property StartDate_ColLabel As String
           Get
               Return XperiosLanguage.GetLanguageString("StartDate", "Start Date")
           End Get
       End Property
       Public ReadOnly Property EndDate_ColLabel As String
           Get
               Return XperiosLanguage.GetLanguageString("EndDate", "End Date")
           End Get
       End Property
       Public ReadOnly Property Cost_ColLabel As String
           Get
               Return XperiosLanguage.GetLanguageString("Cost", "Cost")
           End Get
       End Property

       ''' <summary>
       ''' The setter raises PropertyChanged only when ChangePropertyValue reports a change, so
       ''' assigning the same list again sends no notification.
       ''' </summary>
       Public Property DebtorSLATuitionByYearList As List(Of DebtorSLATuition)
           Get
               Return m_DebtorSLATuitionByYearList
           End Get
           Set
               If Me.ChangePropertyValue(Me.m_DebtorSLATuitionByYearList, Value) Then
                   Me.RaisePropertyChanged("DebtorSLATuitionByYearList")
               End If
           End Set
       End Property

       Public Property DebtorSLATuitionByTermList As List(Of DebtorSLATuitionTerm)
           Get
               Return m_DebtorSLATuitionByTermList
           End Get
           Set
               If Me.ChangePropertyValue(Me.m_DebtorSLATuitionByTermList, Value) Then
                   Me.RaisePropertyChanged("DebtorSLATuitionByTermList")
               End If
           End Set
       End Property

       ''' <summary>
       ''' Both totals are added to by BuildByYearStructure and are not reset there, so they build
       ''' up over every call made since they were last set; BuildByTermStructure leaves them
       ''' untouched.
       ''' </summary>
       Public Property TotalCost As Decimal
       Public Property TotalDuration As Integer

       ''' <summary>
       ''' Groups the filtered rows by activity plan, and within a plan into variation rows, adding
       ''' up costs, sessions and durations as it goes.
       ''' </summary>
       Public Sub BuildByYearStructure()
           Dim ByYearList As New List(Of DebtorSLATuition)
           Dim CurrentActivityPlanID = Guid.Empty
           Dim CurrentVariation As DebtorSLATuitionVariation = Nothing
           Dim CurrentTuition As DebtorSLATuition = Nothing

           ' Sorting by plan description and then plan ID keeps every row of one plan together,
           ' which the change checks below rely on; two plans sharing a description still form
           ' separate runs.
           For Each ts In Me.VmFilteredList.OrderBy(Function(x) x.ActivityPlanDsc).ThenBy(Function(x) x.ActivityPlan).ThenBy(Function(x) x.AcademicYearNo).ThenBy(Function(x) x.TermNo).ThenBy(Function(x) x.AcademicYearTermDsc).ThenBy(Function(x) x.StartDateTime)
               ' Clearing CurrentVariation makes the first row of each plan count as a new term
               ' for the cost checks below.
               If CurrentActivityPlanID <> ts.ActivityPlan Then
                   CurrentTuition = New DebtorSLATuition With {
                       .ActivityPlan = ts.ActivityPlan,
                       .ActivityPlanDsc = ts.ActivityPlanDsc,
                       .ActivityPlanYear = ts.ActivityPlanYear,
                       .TotalCost = 0,
                       .StartDate = ts.StartDate,
                       .EndDate = ts.EndDate,
                       .DebtorSLATuitionVariationList = New List(Of DebtorSLATuitionVariation)
                   }
                   ByYearList.Add(CurrentTuition)
                   CurrentVariation = Nothing
                   CurrentActivityPlanID = ts.ActivityPlan
               End If

               ' Adds a row's cost once per term within a plan. The HasValue check covers one side
               ' being Nothing, because comparing two nullables where either is Nothing gives
               ' Nothing, which the If treats as False. Example: plan rows for term T1 at 100, T1
               ' at 100 and T2 at 100 give a plan total of 200.
               If CurrentVariation Is Nothing OrElse CurrentVariation.AcademicYearTerm.HasValue <> ts.AcademicYearTerm.HasValue OrElse CurrentVariation.AcademicYearTerm <> ts.AcademicYearTerm Then
                   Me.TotalCost += ts.Cost
                   CurrentTuition.TotalCost += ts.Cost
               End If

               ' A new variation row starts when there is none yet or when IsDifferent reports a
               ' change; otherwise the row is merged into the current variation.
               If CurrentVariation Is Nothing OrElse CurrentVariation.IsDifferent(ts) Then
                   Dim Cost As Decimal = 0
                   ' Only a variation that opens a new term carries the cost, so the term's cost
                   ' appears once. Example: a T1 variation at 100 followed by a second T1
                   ' variation gets Cost 0 on the second.
                   If (CurrentVariation Is Nothing OrElse CurrentVariation.IsTermDifferent(ts)) Then
                       Cost = ts.Cost
                   End If
                   ' StartDateTime.Value throws when a row has no start time, so every filtered
                   ' row must carry one.
                   CurrentVariation = New DebtorSLATuitionVariation With {
                   .AcademicYearNo = ts.AcademicYearNo,
                   .AcademicYearTerm = ts.AcademicYearTerm,
                   .AcademicYearTermDsc = ts.AcademicYearTermDsc,
                   .TermNo = ts.TermNo,
                   .FromDate = ts.StartDateTime.Value,
                   .NoOfSessions = 0,
                   .Cost = Cost,
                   .Duration = CStr(ts.Duration),
                   .StartDateTime = ts.AdjustedStartTime,
                   .TeacherNames = ts.TeacherNames
               }

                   CurrentTuition.DebtorSLATuitionVariationList.Add(CurrentVariation)
               End If
               ' Sessions are summed over every row merged into the variation, while TotalDuration
               ' counts every row, merged or not.
               CurrentVariation.NoOfSessions += ts.NoOfSessions
               Me.TotalDuration += ts.Duration
           Next
           ' Publishing through the property notifies bindings once, after the whole structure is
           ' built.
           Me.DebtorSLATuitionByYearList = ByYearList
       End Sub

       ''' <summary>
       ''' Groups the filtered rows by term, then by activity plan within the term, then into
       ''' variation rows, adding up plan and term costs.
       ''' </summary>
       Public Sub BuildByTermStructure()
           Dim ByTermList As New List(Of DebtorSLATuitionTerm)
           Dim CurrentVariation As DebtorSLATuitionVariation = Nothing
           Dim CurrentTuition As DebtorSLATuition = Nothing
           Dim CurrentTerm As DebtorSLATuitionTerm = Nothing

           ' Sorting by term first and then by plan keeps each term's rows together, and each
           ' plan's rows together within a term.
           For Each ts In Me.VmFilteredList.OrderBy(Function(x) x.AcademicYearNo).ThenBy(Function(x) x.TermNo).ThenBy(Function(x) x.AcademicYearTermDsc).ThenBy(Function(x) x.ActivityPlanDsc).ThenBy(Function(x) x.ActivityPlan).ThenBy(Function(x) x.StartDateTime)
               ' The description is compared with CurrentVariation, which holds the previous row's
               ' values: it is always set by the end of an iteration, and it is never Nothing
               ' while CurrentTerm is set.
               If CurrentTerm Is Nothing OrElse CurrentTerm.AcademicYearTerm.HasValue <> ts.AcademicYearTerm.HasValue OrElse CurrentTerm.AcademicYearTerm <> ts.AcademicYearTerm OrElse CurrentVariation.AcademicYearTermDsc <> ts.AcademicYearTermDsc Then
                   CurrentTerm = New DebtorSLATuitionTerm With {
                       .AcademicYearTerm = ts.AcademicYearTerm,
                       .AcademicYearNo = ts.AcademicYearNo,
                       .FinancialYearNo = ts.FinancialYearNo,
                       .AcademicYearTermDsc = ts.AcademicYearTermDsc,
                       .TermNo = ts.TermNo,
                       .TotalCost = 0,
                       .DebtorSLATuitionList = New List(Of DebtorSLATuition)
                   }
                   ByTermList.Add(CurrentTerm)
                   ' Clearing both makes the next checks start a fresh plan and variation inside
                   ' the new term.
                   CurrentTuition = Nothing
                   CurrentVariation = Nothing
               End If

               ' A new plan entry starts within the term whenever the plan ID changes between
               ' adjacent rows.
               If CurrentTuition Is Nothing OrElse CurrentTuition.ActivityPlan <> ts.ActivityPlan Then
                   CurrentTuition = New DebtorSLATuition With {
                       .ActivityPlan = ts.ActivityPlan,
                       .ActivityPlanDsc = ts.ActivityPlanDsc,
                       .ActivityPlanYear = ts.ActivityPlanYear,
                       .StartDate = ts.StartDate,
                       .EndDate = ts.EndDate,
                       .TotalCost = 0,
                       .DebtorSLATuitionVariationList = New List(Of DebtorSLATuitionVariation)
                   }
                   CurrentTerm.DebtorSLATuitionList.Add(CurrentTuition)
                   CurrentVariation = Nothing
               End If

               ' Inside one term group the term fields always match, so in practice this adds the
               ' cost only on a plan's first row in the term. Example: plan A rows at 50 and 50
               ' plus a plan B row at 30 give A 50, B 30 and a term total of 80.
               If CurrentVariation Is Nothing OrElse CurrentVariation.AcademicYearTerm.HasValue <> ts.AcademicYearTerm.HasValue OrElse CurrentVariation.AcademicYearTerm <> ts.AcademicYearTerm OrElse CurrentVariation.AcademicYearTermDsc <> ts.AcademicYearTermDsc Then
                   CurrentTuition.TotalCost += ts.Cost
                   CurrentTerm.TotalCost += ts.Cost
               End If

               ' Same variation rule as the by-year build, except that the collection's TotalCost
               ' and TotalDuration are not touched.
               If CurrentVariation Is Nothing OrElse CurrentVariation.IsDifferent(ts) Then
                   Dim Cost As Decimal = 0
                   If (CurrentVariation Is Nothing OrElse CurrentVariation.IsTermDifferent(ts)) Then
                       Cost = ts.Cost
                   End If
                   CurrentVariation = New DebtorSLATuitionVariation With {
                       .AcademicYearNo = ts.AcademicYearNo,
                       .AcademicYearTerm = ts.AcademicYearTerm,
                       .AcademicYearTermDsc = ts.AcademicYearTermDsc,
                       .TermNo = ts.TermNo,
                       .FromDate = ts.StartDateTime.Value,
                       .Cost = Cost,
                       .Duration = CStr(ts.Duration),
                       .StartDateTime = ts.AdjustedStartTime,
                       .TeacherNames = ts.TeacherNames
                   }

                   CurrentTuition.DebtorSLATuitionVariationList.Add(CurrentVariation)
               End If
               ' Session counts from merged rows are added together on the current variation.
               CurrentVariation.NoOfSessions += ts.NoOfSessions
           Next
           ' OrderBy is a stable sort, so terms tied on year and term number keep the order they
           ' were built in.
           Me.DebtorSLATuitionByTermList = ByTermList.OrderBy(Function(x) x.AcademicYearNo).ThenBy(Function(x) x.TermNo).ToList
       End Sub

       ''' <summary>
       ''' The reply is returned after the list has been loaded, so the caller can check Success and
       ''' see the server's result.
       ''' </summary>
       Public Async Function GetItemsAsync(SchoolID As Guid, AcademicYear As Guid, FinancialYear As Integer, ServiceType As Guid, Status As String) As Task(Of ServerModelListReplyContext(Of Models.Debtor_SelectSLATuitionModel))
           Dim ServerReply = Await (New DataProxy.DebtorProxy(MyBase.UseMaster, False)).SelectSLATuitionAsync(SchoolID, AcademicYear, FinancialYear, ServiceType, Status)
           Await Me.LoadListAsync(ServerReply)
           Return ServerReply
       End Function
       Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Models.Debtor_SelectSLATuitionModel)) As Task
           ' On a failed reply VmList keeps its previous items, and only the refresh below runs.
           If ServerReply.Success Then
               'First empty the current collection
               MyBase.VmList.Clear()
               ' Each row's InitialiseDataloadAsync is awaited in turn, so rows load one after
               ' another, not in parallel.
               For Each ft In ServerReply.ModelList
                   Dim vm As New Debtor_SelectSLATuitionViewModel(Me, True)
                   vm.ItemModel = ft
                   Await vm.InitialiseDataloadAsync
               Next
               ' One notification is raised after the whole list is filled rather than one per
               ' row.
               MyBase.RaisePropertyChanged("VmList")
           End If
           'Always reload the filtered collection, to make sure we have the new ordering for the restored items.
           MyBase.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.CurrentSelectedRow)
       End Function

   End Class
