' Loads school SLA rows from the server, wraps each row in an item view model, and regroups the
' filtered items into two nested summaries for display. GetItemsAsync fetches the rows and hands
' the reply to LoadListAsync, which rebuilds VmList and refreshes the collection.
' BuildByYearStructure and BuildByTermStructure both read VmFilteredList, so they only see data
' once a load and refresh have run. BuildByYearStructure also adds to the TotalCost and
' TotalDuration properties. The label properties supply language-string column headings.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class School_SelectSLAViewModelCollection
  Inherits ListBaseViewModelCollection(Of School_SelectSLAViewModel)

  Public Sub New()

  End Sub

  ''' <summary>
  ''' The parent links are cleared and the container is assigned before InitialiseViewModel and
  ''' DefineMenuToolBar run, so both of those calls see the final parent state.
  ''' </summary>
  Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)

    Me.ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing
    IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel

    InitialiseViewModel()
    DefineMenuToolBar()

  End Sub


  ''' <summary>
  ''' When ParentViewModel is omitted it falls back to ParentUpdateableViewModel, so ParentViewModel
  ''' is set whenever an updateable parent is given.
  ''' </summary>
  Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
                 ByVal ParentContainerViewModel As IContainerViewModel,
                 Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)

    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel

    InitialiseViewModel()
    DefineMenuToolBar()

  End Sub


  ''' <summary>
  ''' Builds an item view model owned by this collection, using the same constructor arguments as
  ''' LoadListAsync, and returns it with the model assigned.
  ''' </summary>
  Public Function Add(ByVal School_SelectSLAModel As School_SelectSLAModel) As School_SelectSLAViewModel

    Return New School_SelectSLAViewModel(Me, True) With {.ItemModel = School_SelectSLAModel}

  End Function

  ''' <summary>
  ''' The body is empty, so a refresh request for a single ID does nothing in this class.
  ''' </summary>
  Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)

  End Sub

#Region "Field Properties"

  ''' <summary>
  ''' Each label is looked up by key with a second English text argument. Note that the term label
  ''' uses the key "Term" rather than the property's name.
  ''' </summary>
  Public ReadOnly Property ActivityPlanDsc_ColLabel() As String
    Get
      Return XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
    End Get
  End Property

  Public ReadOnly Property AcademicYearNo_ColLabel() As String
    Get
      Return XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year")
    End Get
  End Property

  Public ReadOnly Property AcademicYearTermDsc_ColLabel() As String
    Get
      Return XperiosLanguage.GetLanguageString("Term", "Term")
    End Get
  End Property

  Public ReadOnly Property FromDate_ColLabel() As String
    Get
      Return XperiosLanguage.GetLanguageString("FromDate", "From Date")
    End Get
  End Property

  Public ReadOnly Property ToDate_ColLabel() As String
    Get
      Return XperiosLanguage.GetLanguageString("ToDate", "To Date")
    End Get
  End Property

  Public ReadOnly Property TeacherNames_ColLabel() As String
    Get
      Return XperiosLanguage.GetLanguageString("TeacherNames", "Teachers")
    End Get
  End Property

  Public ReadOnly Property TotalCost_ColLabel() As String
    Get
      Return XperiosLanguage.GetLanguageString("TotalCost", "Total Cost")
    End Get
  End Property

  Public ReadOnly Property NoOfSessions_ColLabel() As String
    Get
      Return XperiosLanguage.GetLanguageString("NoOfSessions", "No Of Sessions")
    End Get
  End Property

  Public ReadOnly Property Duration_ColLabel() As String
    Get
      Return XperiosLanguage.GetLanguageString("Duration", "Duration")
    End Get
  End Property

  Public ReadOnly Property StartTime_ColLabel() As String
    Get
      Return XperiosLanguage.GetLanguageString("StartTime", "Start Time")
    End Get
  End Property

#End Region

  ''' <summary>
  ''' Replaced with a new list on each BuildByYearStructure call. It holds one entry per
  ''' activity-plan run, each with its variations.
  ''' </summary>
  Private _SchoolSLAActivityByYearList As List(Of SchoolSLAActivity)
  Public Property SchoolSLAActivityByYearList() As List(Of SchoolSLAActivity)
    Get
      Return _SchoolSLAActivityByYearList
    End Get
    Set(ByVal value As List(Of SchoolSLAActivity))
      _SchoolSLAActivityByYearList = value
    End Set
  End Property

  ''' <summary>
  ''' Replaced with a new list on each BuildByTermStructure call. It is nested term, then activity
  ''' plan, then variation.
  ''' </summary>
  Private _SchoolSLAActivityByTermList As List(Of SchoolSLATerm)
  Public Property SchoolSLAActivityByTermList() As List(Of SchoolSLATerm)
    Get
      Return _SchoolSLAActivityByTermList
    End Get
    Set(ByVal value As List(Of SchoolSLATerm))
      _SchoolSLAActivityByTermList = value
    End Set
  End Property

  Private _TotalCost As Decimal
  Public Property TotalCost() As Decimal
    Get
      Return _TotalCost
    End Get
    Set(ByVal value As Decimal)
      _TotalCost = value
    End Set
  End Property

  Private _TotalDuration As Integer
  Public Property TotalDuration() As Integer
    Get
      Return _TotalDuration
    End Get
    Set(ByVal value As Integer)
      _TotalDuration = value
    End Set
  End Property

  ''' <summary>
  ''' Sorting by plan description and then plan ID keeps the items of each plan together. Within a
  ''' plan, items are ordered by year, term and start time, so the variations come out in
  ''' chronological order.
  ''' </summary>
  Public Sub BuildByYearStructure()

    Dim ActivityPlanID As New Guid

    Dim LastSLAVariation As SchoolSLAVariation = Nothing
    Dim SchoolSLAActivity As SchoolSLAActivity = Nothing

    SchoolSLAActivityByYearList = New List(Of SchoolSLAActivity)

    For Each Item As School_SelectSLAViewModel In VmFilteredList.OrderBy(Function(x) x.ActivityPlanDsc).ThenBy(Function(x) x.ActivityPlan).ThenBy(Function(x) x.AcademicYearNo).ThenBy(Function(x) x.TermNo).ThenBy(Function(x) x.StartDateTime)

      ' ActivityPlanID starts as an empty Guid, and a new activity group opens each time the plan
      ' ID changes. For example, sorted plans A, A, B give two groups.
      If ActivityPlanID <> Item.ActivityPlan Then

        SchoolSLAActivity = New SchoolSLAActivity With {.ActivityPlan = Item.ActivityPlan,
                                                       .ActivityPlanDsc = Item.ActivityPlanDsc,
                                                       .TotalCost = 0,
                                                       .SchoolSLAVariationList = New List(Of SchoolSLAVariation)}

        SchoolSLAActivityByYearList.Add(SchoolSLAActivity)
        LastSLAVariation = Nothing
        ActivityPlanID = Item.ActivityPlan

      End If

      ' Cost is added to the collection total, not to the activity's TotalCost, which stays 0
      ' here. It is added on the first item of a plan and whenever the term changes from the last
      ' variation's term. For example, three T1 sessions costing 100 each add 100 once, and a
      ' later T2 session adds its cost again.
      If LastSLAVariation Is Nothing OrElse Not Nullable.Equals(LastSLAVariation.AcademicYearTerm, Item.AcademicYearTerm) Then
        TotalCost += Item.Cost
      End If

      ' A new variation row opens whenever the current one reports that it differs from the item.
      ' This can happen inside the same term without the cost being counted again.
      If LastSLAVariation Is Nothing OrElse LastSLAVariation.IsDifferent(Item) Then

        ' FromDate is the variation's earliest session, because the items are sorted by start
        ' time. NoOfSessions starts at 0 and is counted up below.
        LastSLAVariation = New SchoolSLAVariation With {.AcademicYearNo = Item.AcademicYearNo, .AcademicYearTerm = Item.AcademicYearTerm, .AcademicYearTermDsc = Item.AcademicYearTermDsc,
                                                        .TermNo = Item.TermNo, .FromDate = Item.StartDateTime, .NoOfSessions = 0, .Duration = CStr(Item.Duration), .StartDateTime = Item.AdjustedStartTime, .TeacherNames = Item.TeacherNames
                                                       }
        SchoolSLAActivity.SchoolSLAVariationList.Add(LastSLAVariation)

      End If

      ' Every item counts as one session of the current variation and adds its Duration to
      ' TotalDuration.
      With LastSLAVariation
        .NoOfSessions += 1
        Me.TotalDuration += Item.Duration
      End With


    Next

    RaisePropertyChanged("SchoolSLAActivityByYearList")

  End Sub

  ''' <summary>
  ''' Items are sorted by year, term, plan description, plan ID and start time, which gives a
  ''' three-level grouping. The same plan can appear under several terms.
  ''' </summary>
  Public Sub BuildByTermStructure()

    Dim LastSLAVariation As SchoolSLAVariation = Nothing
    Dim SchoolSLAActivity As SchoolSLAActivity = Nothing
    Dim SchoolSLATerm As SchoolSLATerm = Nothing

    SchoolSLAActivityByTermList = New List(Of SchoolSLATerm)

    For Each Item As School_SelectSLAViewModel In VmFilteredList.OrderBy(Function(x) x.AcademicYearNo).ThenBy(Function(x) x.TermNo).ThenBy(Function(x) x.ActivityPlanDsc).ThenBy(Function(x) x.ActivityPlan).ThenBy(Function(x) x.StartDateTime)

      ' A new term resets both the activity and the variation, so plan grouping starts over inside
      ' each term.
      If (SchoolSLATerm Is Nothing OrElse Not Nullable.Equals(SchoolSLATerm.AcademicYearTerm, Item.AcademicYearTerm)) Then

        SchoolSLATerm = New SchoolSLATerm With {.AcademicYearTerm = Item.AcademicYearTerm, .AcademicYearNo = Item.AcademicYearNo, .AcademicYearTermDsc = Item.AcademicYearTermDsc}
        ' TermNo.Value requires the item to have a term. An item with no TermNo value throws here.
        SchoolSLATerm.TermNo = Item.TermNo.Value
        SchoolSLATerm.TotalCost = 0
        SchoolSLATerm.SchoolSLAActivityList = New List(Of SchoolSLAActivity)
        SchoolSLAActivityByTermList.Add(SchoolSLATerm)

        SchoolSLAActivity = Nothing
        LastSLAVariation = Nothing

      End If

      If (SchoolSLAActivity Is Nothing OrElse SchoolSLAActivity.ActivityPlan <> Item.ActivityPlan) Then

        SchoolSLAActivity = New SchoolSLAActivity With {.ActivityPlan = Item.ActivityPlan,
                                                        .ActivityPlanDsc = Item.ActivityPlanDsc,
                                                        .TotalCost = 0,
                                                        .SchoolSLAVariationList = New List(Of SchoolSLAVariation)}

        SchoolSLATerm.SchoolSLAActivityList.Add(SchoolSLAActivity)
        LastSLAVariation = Nothing

      End If

      ' The variation is reset at every new term and plan, so cost is added once per plan per
      ' term, to both the activity and the term. For example, in T1 a plan P costing 50 and a plan
      ' Q costing 30 give P = 50, Q = 30 and T1 = 80.
      If LastSLAVariation Is Nothing OrElse Not Nullable.Equals(LastSLAVariation.AcademicYearTerm, Item.AcademicYearTerm) Then
        SchoolSLAActivity.TotalCost += Item.Cost
        SchoolSLATerm.TotalCost += Item.Cost
      End If

      If LastSLAVariation Is Nothing OrElse LastSLAVariation.IsDifferent(Item) Then

        LastSLAVariation = New SchoolSLAVariation With {.AcademicYearNo = Item.AcademicYearNo, .AcademicYearTerm = Item.AcademicYearTerm, .AcademicYearTermDsc = Item.AcademicYearTermDsc}
        LastSLAVariation.TermNo = Item.TermNo.Value
        ' StartDateTime.Value likewise requires every item to have a start time.
        LastSLAVariation.FromDate = Item.StartDateTime.Value
        LastSLAVariation.NoOfSessions = 0
        LastSLAVariation.Duration = CStr(Item.Duration)
        LastSLAVariation.StartDateTime = Item.AdjustedStartTime
        LastSLAVariation.TeacherNames = Item.TeacherNames

        SchoolSLAActivity.SchoolSLAVariationList.Add(LastSLAVariation)

      End If

      ' Unlike the by-year build, no duration total is kept here.
      With LastSLAVariation
        .NoOfSessions += 1
      End With


    Next

    RaisePropertyChanged("SchoolSLAActivityByTermList")

  End Sub

  ''' <summary>
  ''' Awaits the server call and the list load, then returns the raw reply so the caller can check
  ''' Success and any messages.
  ''' </summary>
  Public Async Function GetItemsAsync(ByVal SchoolID As Guid,
                                        ByVal AcademicYear As Guid,
                                        ByVal FinancialYear As Integer,
                                        ByVal ServiceType As Guid,
                                        ByVal Status As String) As Task(Of ServerModelListReplyContext(Of School_SelectSLAModel))

    Dim ServerReply As ServerModelListReplyContext(Of School_SelectSLAModel) = Await New SchoolProxy(UseMaster, False).SelectSLAAsync(SchoolID, AcademicYear, FinancialYear, ServiceType, Status)
    Await LoadListAsync(ServerReply)

    Return ServerReply

  End Function

  Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of School_SelectSLAModel)) As Task

    ' On a failed reply the existing VmList is left as it was, but RefreshCollectionList still
    ' runs.
    If ServerReply.Success Then

      VmList.Clear()

      For Each m As School_SelectSLAModel In ServerReply.ModelList

        Dim NewItem As New School_SelectSLAViewModel(Me, True) With {.ItemModel = m}
        ' Each item's data load is awaited in turn, so the items initialise one at a time in
        ' server order.
        Await NewItem.InitialiseDataloadAsync()

      Next

      RaisePropertyChanged("vmList")

    End If

    RefreshCollectionList(DataEnums.SetCurrentRecordEnum.ReloadAndSelect)

  End Function

End Class
