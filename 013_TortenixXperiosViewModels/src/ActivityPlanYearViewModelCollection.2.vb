' Wraps the activity plan year records of a parent activity plan in a list view model that loads
' them from the server, exposes localised column captions and lookup lists, and saves changes
' back. Items arrive through proxy calls, either as full models or as lookup models, and each is
' handed to a new ActivityPlanYearViewModel built with this collection and then initialised.
' Lookup lists are held here only when IsDependancyViewModel is False; otherwise they are read by
' property name from ParentViewModel. Saving runs in fixed phases: user hooks, the model update,
' lookup refresh, a sync call, more hooks, then accepting changes and dropping deleted items.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Partial Class ActivityPlanYearViewModelCollection
    Inherits ListBaseViewModelCollection(Of ActivityPlanYearViewModel)

#Region "Constructors"

    ''' <summary>
    ''' IsDependancyViewModel defaults to True, so a caller that omits it gets an instance that
    ''' reads its lookup lists from ParentViewModel rather than loading its own.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        ' Shared data between sibling collections, when the data is loaded with the other collection only the DependancyViewModel instance is updated
        Me.IsDependancyViewModel = IsDependancyViewModel

        ' Set before InitialiseViewModel runs, as are the root, parent and dependency flag, so
        ' they are already in place for anything initialisation reads.
        MyBase.ComplexViewModel = False

        InitialiseViewModel()
    End Sub

#End Region

#Region "Collection Labels"

    ''' <summary>
    ''' Every _ColLabel property below follows this pattern: UserGetLabelDsc is asked for a caption
    ''' for the field key and fills ColLabel; only when it returns False is the caption taken from
    ''' XperiosLanguage with that same key and an English default. The key string must match the
    ''' field name the label lookup uses.
    ''' </summary>
    Public ReadOnly Property AcademicYear_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            ' ColLabel starts as an empty string so that a failed user lookup which leaves it
            ' untouched is still overwritten by the language fallback on the next line.
            If UserGetLabelDsc("AcademicYear", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("ActivityPlan", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("ActivityPlanYear", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("ActivityRate", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property ConfirmedDate_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("ConfirmedDate", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("ConfirmedDate", "Confirmed Date")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property Discount_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("Discount", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property DiscountType_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("DiscountType", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("DiscountType", "Discount Type")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property Frequency_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("Frequency", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("Frequency", "Frequency")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property NoOfPupils_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("NoOfPupils", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("NoOfPupils", "No Of Pupils")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property Quantity_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("Quantity", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("Quantity", "Quantity")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property SchoolYear_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("SchoolYear", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("SchoolYear", "School Year")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property Status_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("Status", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property Term1Cost_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("Term1Cost", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("Term1Cost", "Term 1 Cost")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property Term1Invoiced_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("Term1Invoiced", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("Term1Invoiced", "Term 1 Invoiced")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property Term1Sessions_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("Term1Sessions", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("Term1Sessions", "Term 1 Sessions")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property Term1StartDate_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("Term1StartDate", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("Term1StartDate", "Term 1 Start Date")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property Term2Cost_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("Term2Cost", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("Term2Cost", "Term 2 Cost")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property Term2Invoiced_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("Term2Invoiced", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("Term2Invoiced", "Term 2 Invoiced")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property Term2Sessions_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("Term2Sessions", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("Term2Sessions", "Term 2 Sessions")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property Term2StartDate_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("Term2StartDate", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("Term2StartDate", "Term 2 Start Date")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property Term3Cost_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("Term3Cost", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("Term3Cost", "Term 3 Cost")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property Term3Invoiced_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("Term3Invoiced", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("Term3Invoiced", "Term 3 Invoiced")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property Term3Sessions_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("Term3Sessions", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("Term3Sessions", "Term 3 Sessions")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property Term3StartDate_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("Term3StartDate", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("Term3StartDate", "Term 3 Start Date")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property Term4Cost_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("Term4Cost", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("Term4Cost", "Term 4 Cost")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property Term4Invoiced_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("Term4Invoiced", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("Term4Invoiced", "Term 4 Invoiced")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property Term4Sessions_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("Term4Sessions", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("Term4Sessions", "Term 4 Sessions")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property Term4StartDate_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("Term4StartDate", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("Term4StartDate", "Term 4 Start Date")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property Term5Cost_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("Term5Cost", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("Term5Cost", "Term 5 Cost")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property Term5Invoiced_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("Term5Invoiced", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("Term5Invoiced", "Term 5 Invoiced")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property Term5Sessions_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("Term5Sessions", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("Term5Sessions", "Term 5 Sessions")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property Term5StartDate_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("Term5StartDate", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("Term5StartDate", "Term 5 Start Date")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property Term6Cost_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("Term6Cost", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("Term6Cost", "Term 6 Cost")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property Term6Invoiced_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("Term6Invoiced", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("Term6Invoiced", "Term 6 Invoiced")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property Term6Sessions_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("Term6Sessions", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("Term6Sessions", "Term 6 Sessions")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property Term6StartDate_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("Term6StartDate", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("Term6StartDate", "Term 6 Start Date")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property Virtual_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("Virtual", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("Virtual", "Virtual")
            End If
            Return ColLabel
        End Get
    End Property


    ''' <summary>
    ''' Adds one to RootViewModel.UpdateStages when at least one item has a pending add, modify or
    ''' delete, letting the root count stages before saving. The matching UpdateProgress increment
    ''' happens in UpdateListAsync, and only when its update list is non-empty.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If RootViewModel IsNot Nothing Then
            ' Items with no ItemModelBase are skipped rather than dereferenced. Example: three
            ' items, one modified, one unchanged and one without a model, give a count of 1, so
            ' UpdateStages goes up by exactly one, however many items changed.
            If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
                RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub

#End Region

#Region "LookupLists"

    ''' <summary>
    ''' Backing store for the academic year lookup; it is only read back when this instance is not a
    ''' dependency view model.
    ''' </summary>
    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
    ''' <summary>
    ''' When dependant, the getter ignores m_AcademicYearLK and asks ParentViewModel for a value
    ''' named "AcademicYearLK", so the parent must expose a property of that name and type; renaming
    ''' it breaks the lookup without a compile error.
    ''' </summary>
    Public Property AcademicYearLK() As List(Of LKAcademicYearViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AcademicYearLK")
            Else
                Return m_AcademicYearLK
            End If
        End Get
        Set(ByVal value As List(Of LKAcademicYearViewModel))
            ' The setter always writes the local field, even on a dependant instance where the
            ' getter will not return it.
            m_AcademicYearLK = value
        End Set
    End Property

    ''' <summary>
    ''' Read-only filtered view of the academic year lookup, for the entries a user can still pick.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearLK() As List(Of LKAcademicYearViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AvailableAcademicYearLK")
            Else
                ' FilterLookup is given the field name and the full list read through
                ' AcademicYearLK, so on a non-dependant instance it works on whatever
                ' LoadLookupsAsync stored, or Nothing before the lookups are loaded.
                Return FilterLookup(Of LKAcademicYearViewModel)("AcademicYear", AcademicYearLK)
            End If
        End Get
    End Property

    Private m_ActivityRateLK As List(Of LKActivityRateViewModel)
    ''' <summary>
    ''' Same dependant-or-local rule as AcademicYearLK, using the parent property named
    ''' "ActivityRateLK".
    ''' </summary>
    Public Property ActivityRateLK() As List(Of LKActivityRateViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKActivityRateViewModel))("ActivityRateLK")
            Else
                Return m_ActivityRateLK
            End If
        End Get
        Set(ByVal value As List(Of LKActivityRateViewModel))
            m_ActivityRateLK = value
        End Set
    End Property

    ''' <summary>
    ''' Filtered activity rate lookup; dependant instances read the parent's
    ''' "AvailableActivityRateLK" by name instead of filtering here.
    ''' </summary>
    Public ReadOnly Property AvailableActivityRateLK() As List(Of LKActivityRateViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKActivityRateViewModel))("AvailableActivityRateLK")
            Else
                Return FilterLookup(Of LKActivityRateViewModel)("ActivityRate", ActivityRateLK)
            End If
        End Get
    End Property

#End Region

#Region "XperiosProperties"

    ''' <summary>
    ''' The parent is cast with CType, so this property and everything built on it fail with a cast
    ''' error if the collection was created with a parent that is not an ActivityPlanViewModel.
    ''' </summary>
    Public ReadOnly Property ActivityPlanViewModel() As ActivityPlanViewModel
        Get
            Return CType(Me.ParentViewModel, ActivityPlanViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Reaches the sibling collections through the parent plan's ParentCollection;
    ''' CurrentListViewModelChangedAsync depends on this chain being non-null.
    ''' </summary>
    Public ReadOnly Property ActivityPlanViewModelCollection() As ActivityPlanViewModelCollection
        Get
            Return ActivityPlanViewModel.ParentCollection
        End Get
    End Property

    Private m_CurrentActivityPlanYearLoaded As Boolean
    ''' <summary>
    ''' Flags that a load of the current plan year has finished, so the "not defined" message is
    ''' shown only after a load and not while data is still arriving.
    ''' </summary>
    Public Property CurrentActivityPlanYearLoaded() As Boolean
        Get
            Return m_CurrentActivityPlanYearLoaded
        End Get
        Set(ByVal value As Boolean)
            ' Notifications are raised only when ChangePropertyValue reports a change, and both
            ' names are raised because CurrentActivityPlanYearNotDefinedVisible is derived from
            ' this flag.
            If ChangePropertyValue(m_CurrentActivityPlanYearLoaded, value, "") = True Then
                RaisePropertyChanged("CurrentActivityPlanYearLoaded")
                RaisePropertyChanged("CurrentActivityPlanYearNotDefinedVisible")
            End If
        End Set
    End Property

    ''' <summary>
    ''' True only after a load has completed and left no current item. Example: loaded True with
    ''' CurrentListViewModel Nothing gives True; loaded False gives False whatever the current item
    ''' is.
    ''' </summary>
    Public ReadOnly Property CurrentActivityPlanYearNotDefinedVisible() As Boolean
        Get
            Return CurrentActivityPlanYearLoaded = True AndAlso CurrentListViewModel Is Nothing
        End Get
    End Property

    ''' <summary>
    ''' Derived from the current item alone; its change notification is raised from
    ''' CurrentListViewModelChangedAsync.
    ''' </summary>
    Public ReadOnly Property CurrentActivityPlanYearVisible() As Boolean
        Get
            Return CurrentListViewModel IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' Unlike the _ColLabel captions, this label skips UserGetLabelDsc and always comes from
    ''' XperiosLanguage, so user caption overrides do not apply to it.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
        End Get
    End Property

    Public Property Diarising As Boolean

#End Region

    ''' <summary>
    ''' Loads the academic year and activity rate lookups once per instance, guarded by
    ''' LookupsLoaded. Each reply is turned into a list of lookup view models, one per returned
    ''' model, and stored through the property setters. The function returns True on every path,
    ''' including when a server reply fails.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If MyBase.LookupsLoaded = False Then
            ' A dependant instance fetches nothing, since its getters read the parent's lists, but
            ' it still falls through to set LookupsLoaded so later calls return at once.
            If IsDependancyViewModel = False Then

                Dim ServerReply As ServerLKModelListReplyContext(Of LKAcademicYearModel) = Await New AcademicYearProxy(UseMaster, False).AcademicYearLookupAsync("")
                If ServerReply.Success = True Then
                    Dim ModelList As New List(Of LKAcademicYearViewModel)
                    For Each M As LKAcademicYearModel In ServerReply.ModelList
                        ModelList.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = M})
                    Next
                    ' The list is built fully before assignment, so a bound view sees either the
                    ' old list or the complete new one.
                    AcademicYearLK = ModelList
                Else
                    ' A failed reply stores an empty list instead of leaving Nothing, so
                    ' FilterLookup and bound controls get a list with no entries rather than a
                    ' null.
                    AcademicYearLK = New List(Of LKAcademicYearViewModel)
                End If
                ' Both the filtered list and the display name are announced because each is
                ' derived from the lookup just replaced.
                RaisePropertyChanged("AvailableAcademicYearLK")
                RaisePropertyChanged("AcademicYear_DisplayName")

                ' The activity rate lookup is awaited only after the academic year lookup has
                ' finished, so the two server calls run one after the other, never together.
                Dim ServerReply1 As ServerLKModelListReplyContext(Of LKActivityRateModel) = Await New ActivityRateProxy(UseMaster, False).ActivityRateLookupAsync("")
                If ServerReply1.Success = True Then
                    Dim ModelList1 As New List(Of LKActivityRateViewModel)
                    For Each M As LKActivityRateModel In ServerReply1.ModelList
                        ModelList1.Add(New LKActivityRateViewModel With {.LKActivityRateModel = M})
                    Next
                    ActivityRateLK = ModelList1
                Else
                    ActivityRateLK = New List(Of LKActivityRateViewModel)
                End If
                RaisePropertyChanged("AvailableActivityRateLK")
                RaisePropertyChanged("ActivityRate_DisplayName")

            End If
            ' Set after both lookups, so a call that throws part-way leaves LookupsLoaded False
            ' and the next call tries again.
            MyBase.LookupsLoaded = True
        End If
        Return True
    End Function

#Region "Persistance"

    ''' <summary>
    ''' Saves the collection with the ActivityPlanYearUpdate action and passes the reply back
    ''' unchanged.
    ''' </summary>
    Public Async Function UpdateActivityPlanYearsAsync() As Task(Of ServerReplyContext)
        Dim ServerReply As ServerReplyContext
        ServerReply = Await UpdateListAsync(ObjectStateActionEnum.ActivityPlanYearUpdate)
        If ServerReply.Success = True Then
            ' Modified is cleared on every item, not only the saved ones, and only when the whole
            ' save succeeded; on failure every flag is left as it was.
            For Each VM As ActivityPlanYearViewModel In VmList
                VM.Modified = False
            Next
        End If
        Return ServerReply
    End Function

#End Region

#Region "Overrides"

    ''' <summary>
    ''' Runs whenever the current item changes, including to Nothing.
    ''' </summary>
    Public Overrides Async Function CurrentListViewModelChangedAsync(ByVal Value As ActivityPlanYearViewModel) As Task(Of Boolean)
        RaisePropertyChanged("CurrentActivityPlanYearVisible")
        ' The selection is pushed into the diary collection of the parent plan collection before
        ' the base handler runs, so the diary follows the selected plan year; this needs a parent
        ' ActivityPlanViewModel with a ParentCollection.
        ActivityPlanViewModelCollection.DiaryViewModelCollection.SelectedActivityPlanYearViewModel = Value
        Return Await MyBase.CurrentListViewModelChangedAsync(Value)
    End Function

#End Region

#Region "GetItems"

    ''' <summary>
    ''' Fetches one lookup record by ID, wraps it in a new item view model, initialises it and makes
    ''' it the current list item. On failure the reply carries the server's error context and no
    ''' item is created or selected.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of ActivityPlanYearViewModel))
        Dim ServerReply As New ServerObjectReplyContext(Of ActivityPlanYearViewModel)
        Using Proxy As New ActivityPlanYearProxy(UseMaster, False)
            Dim ServerReplyContext As ServerLKModelReplyContext(Of LKActivityPlanYearModel) = Await Proxy.ActivityPlanYearLookupItemAsync(ID)
            If ServerReplyContext.Success = True Then
                ' The item is built with no full model (Nothing) and only the lookup view model,
                ' so it carries just the lookup fields until something loads the full model.
                Dim NewVM As New ActivityPlanYearViewModel(Me, True, Nothing, New LKActivityPlanYearViewModel With {.LKActivityPlanYearModel = ServerReplyContext.Model}, False)
                Dim ServerReply1 As ServerReplyContext = Await NewVM.InitialiseDataloadAsync()
                ServerReply.ReplyObject = NewVM
                ' Selecting the new item goes through SetCurrentListItemAsync, which in turn
                ' reaches CurrentListViewModelChangedAsync and updates the diary selection.
                Await SetCurrentListItemAsync(NewVM)
            Else
                ServerReply.SetError(ServerReplyContext.ErrorContext, "")
            End If
        End Using
        Return ServerReply
    End Function

    ''' <summary>
    ''' Loads lookup records matching a predicate string, passed to the server as given; an empty
    ''' string is forwarded as it stands.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList = True Then
            ' The list is cleared before the server call, so a failed reply with ClearList True
            ' leaves the collection empty rather than showing the old items.
            VmList.Clear()
        End If
        Using Proxy As New ActivityPlanYearProxy(UseMaster, False)
            Dim ServerReplyContext As ServerLKModelListReplyContext(Of LKActivityPlanYearModel) = Await Proxy.ActivityPlanYearLookupAsync(Predicate)
            If ServerReplyContext.Success = True Then
                For Each M As LKActivityPlanYearModel In ServerReplyContext.ModelList
                    ' Nothing here adds the new view model to VmList directly; it is given this
                    ' collection and then initialised. Unlike the GetLookupBy functions, no check
                    ' is made for an ActivityPlanYear already present, so with ClearList False a
                    ' repeated record is not skipped.
                    Dim ServerReply1 As ServerReplyContext = Await New ActivityPlanYearViewModel(Me, True, Nothing, New LKActivityPlanYearViewModel With {.LKActivityPlanYearModel = M}, False).InitialiseDataloadAsync
                Next
            Else
                ' The early return skips RefreshCollectionList, so the view is only refreshed
                ' after a successful load.
                Return ServerReplyContext.ToServerReplyContext
            End If
        End Using
        ' KeepCurrent tries to keep the current record selected after the reload; this is the only
        ' lookup loader here that refreshes the collection view.
        RefreshCollectionList(SetCurrentRecordEnum.KeepCurrent)
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Loads lookup records for one academic year. With ClearList False the results are merged into
    ''' the existing items and no refresh is requested.
    ''' </summary>
    Public Async Function GetLookupByAcademicYearAsync(ByVal AcademicYear As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList = True Then
            VmList.Clear()
        End If
        Using Proxy As New ActivityPlanYearProxy(UseMaster, False)
            Dim ServerReplyContext As ServerLKModelListReplyContext(Of LKActivityPlanYearModel) = Await Proxy.ActivityPlanYearLookupByAcademicYearAsync(AcademicYear)
            If ServerReplyContext.Success = True Then
                For Each M As LKActivityPlanYearModel In ServerReplyContext.ModelList
                    ' OrElse skips the VmList scan when the list was just cleared. Example: VmList
                    ' holds A and B, ClearList is False and the server returns B and C; B is
                    ' skipped as already present and only C gets a new view model.
                    If ClearList = True OrElse VmList.Any(Function(x) x.ActivityPlanYear = M.ActivityPlanYear) = False Then
                        Dim ServerReply1 As ServerReplyContext = Await New ActivityPlanYearViewModel(Me, True, Nothing, New LKActivityPlanYearViewModel With {.LKActivityPlanYearModel = M}, False).InitialiseDataloadAsync
                    End If
                Next
            Else
                Return ServerReplyContext.ToServerReplyContext
            End If
        End Using
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Same clear-then-merge rules as GetLookupByAcademicYearAsync, filtered by activity plan.
    ''' </summary>
    Public Async Function GetLookupByActivityPlanAsync(ByVal ActivityPlan As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList = True Then
            VmList.Clear()
        End If
        Using Proxy As New ActivityPlanYearProxy(UseMaster, False)
            Dim ServerReplyContext As ServerLKModelListReplyContext(Of LKActivityPlanYearModel) = Await Proxy.ActivityPlanYearLookupByActivityPlanAsync(ActivityPlan)
            If ServerReplyContext.Success = True Then
                For Each M As LKActivityPlanYearModel In ServerReplyContext.ModelList
                    If ClearList = True OrElse VmList.Any(Function(x) x.ActivityPlanYear = M.ActivityPlanYear) = False Then
                        Dim ServerReply1 As ServerReplyContext = Await New ActivityPlanYearViewModel(Me, True, Nothing, New LKActivityPlanYearViewModel With {.LKActivityPlanYearModel = M}, False).InitialiseDataloadAsync
                    End If
                Next
            Else
                Return ServerReplyContext.ToServerReplyContext
            End If
        End Using
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Same clear-then-merge rules as GetLookupByAcademicYearAsync, filtered by activity rate.
    ''' </summary>
    Public Async Function GetLookupByActivityRateAsync(ByVal ActivityRate As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList = True Then
            VmList.Clear()
        End If
        Using Proxy As New ActivityPlanYearProxy(UseMaster, False)
            Dim ServerReplyContext As ServerLKModelListReplyContext(Of LKActivityPlanYearModel) = Await Proxy.ActivityPlanYearLookupByActivityRateAsync(ActivityRate)
            If ServerReplyContext.Success = True Then
                For Each M As LKActivityPlanYearModel In ServerReplyContext.ModelList
                    If ClearList = True OrElse VmList.Any(Function(x) x.ActivityPlanYear = M.ActivityPlanYear) = False Then
                        Dim ServerReply1 As ServerReplyContext = Await New ActivityPlanYearViewModel(Me, True, Nothing, New LKActivityPlanYearViewModel With {.LKActivityPlanYearModel = M}, False).InitialiseDataloadAsync
                    End If
                Next
            Else
                Return ServerReplyContext.ToServerReplyContext
            End If
        End Using
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Filters on both plan and plan year. Unlike the single-key lookups there is no duplicate
    ''' check, so with ClearList False any record already present is added again.
    ''' </summary>
    Public Async Function GetLookupByActivityPlanActivityPlanYearAsync(ByVal ActivityPlan As Guid, ByVal ActivityPlanYear As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList = True Then
            VmList.Clear()
        End If
        Using Proxy As New ActivityPlanYearProxy(UseMaster, False)
            Dim ServerReplyContext As ServerLKModelListReplyContext(Of LKActivityPlanYearModel) = Await Proxy.ActivityPlanYearLookupByActivityPlanActivityPlanYearAsync(ActivityPlan, ActivityPlanYear)
            If ServerReplyContext.Success = True Then
                For Each M As LKActivityPlanYearModel In ServerReplyContext.ModelList
                    Dim ServerReply1 As ServerReplyContext = Await New ActivityPlanYearViewModel(Me, True, Nothing, New LKActivityPlanYearViewModel With {.LKActivityPlanYearModel = M}, False).InitialiseDataloadAsync
                Next
            Else
                Return ServerReplyContext.ToServerReplyContext
            End If
        End Using
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Filters on both plan and academic year, with no duplicate check when ClearList is False, as
    ''' in GetLookupByActivityPlanActivityPlanYearAsync.
    ''' </summary>
    Public Async Function GetLookupByActivityPlanAcademicYearAsync(ByVal ActivityPlan As Guid, ByVal AcademicYear As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList = True Then
            VmList.Clear()
        End If
        Using Proxy As New ActivityPlanYearProxy(UseMaster, False)
            Dim ServerReplyContext As ServerLKModelListReplyContext(Of LKActivityPlanYearModel) = Await Proxy.ActivityPlanYearLookupByActivityPlanAcademicYearAsync(ActivityPlan, AcademicYear)
            If ServerReplyContext.Success = True Then
                For Each M As LKActivityPlanYearModel In ServerReplyContext.ModelList
                    Dim ServerReply1 As ServerReplyContext = Await New ActivityPlanYearViewModel(Me, True, Nothing, New LKActivityPlanYearViewModel With {.LKActivityPlanYearModel = M}, False).InitialiseDataloadAsync
                Next
            Else
                Return ServerReplyContext.ToServerReplyContext
            End If
        End Using
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Replaces the whole collection with the single full model for ID and returns the typed server
    ''' reply.
    ''' </summary>
    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelReplyContext(Of ActivityPlanYearModel) = Await New ActivityPlanYearProxy(UseMaster, False).GetActivityPlanYearModelAsync(ID)
        ' The list is cleared only once a model has actually arrived; a failed call or a reply
        ' with no model leaves the existing items and raises no notifications.
        If ServerReply.Success = True AndAlso ServerReply.Model IsNot Nothing Then
            VmList.Clear()
            Dim ServerReply1 As ServerReplyContext = Await New ActivityPlanYearViewModel(Me, True, ServerReply.Model, Nothing, False).InitialiseDataloadAsync()
            ' Only a non-dependant instance loads lookups here; LoadLookupsAsync returns True on
            ' every path, so LookupsLoaded ends True.
            If IsDependancyViewModel = False Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' Pages full models from the server, honouring XperiosViewModel.IncludeArchive for archived
    ''' records.
    ''' </summary>
    Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelListReplyContext(Of ActivityPlanYearModel)
        Using Proxy As New ActivityPlanYearProxy(UseMaster, False)
            ServerReply = Await Proxy.GetActivityPlanYearModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            ' Offset = 0 becomes ClearList, so the first page replaces the list and later pages
            ' append. Example: Offset 0, Take 50 clears and loads items 1 to 50; Offset 50, Take
            ' 50 appends items 51 to 100.
            Await LoadListAsync(ServerReply, Offset = 0)
            Return ServerReply.ToServerReplyContext
        End Using
    End Function

#Region "CollectionLoad"

    ''' <summary>
    ''' Loads full models for one academic year. ClearList defaults to False here, so without an
    ''' explicit True the results are appended to what is already loaded.
    ''' </summary>
    Public Async Function GetItemsByAcademicYearAsync(ByVal AcademicYear As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityPlanYearModel))
        Dim ServerReply As ServerModelListReplyContext(Of ActivityPlanYearModel) = Await New ActivityPlanYearProxy(UseMaster, False).GetActivityPlanYearModelListByAcademicYearAsync(AcademicYear)
        ' A failed reply makes LoadListAsync do nothing, yet the lookups below are still loaded
        ' and the failed reply is returned to the caller.
        Await LoadListAsync(ServerReply, ClearList)
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' Same append-by-default load as GetItemsByAcademicYearAsync, filtered by activity plan.
    ''' </summary>
    Public Async Function GetItemsByActivityPlanAsync(ByVal ActivityPlan As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityPlanYearModel))
        Dim ServerReply As ServerModelListReplyContext(Of ActivityPlanYearModel) = Await New ActivityPlanYearProxy(UseMaster, False).GetActivityPlanYearModelListByActivityPlanAsync(ActivityPlan)
        Await LoadListAsync(ServerReply, ClearList)
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' Same append-by-default load as GetItemsByAcademicYearAsync, filtered by activity rate.
    ''' </summary>
    Public Async Function GetItemsByActivityRateAsync(ByVal ActivityRate As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityPlanYearModel))
        Dim ServerReply As ServerModelListReplyContext(Of ActivityPlanYearModel) = Await New ActivityPlanYearProxy(UseMaster, False).GetActivityPlanYearModelListByActivityRateAsync(ActivityRate)
        Await LoadListAsync(ServerReply, ClearList)
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' Same append-by-default load, filtered by both plan and plan year.
    ''' </summary>
    Public Async Function GetItemsByActivityPlanActivityPlanYearAsync(ByVal ActivityPlan As Guid, ByVal ActivityPlanYear As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityPlanYearModel))
        Dim ServerReply As ServerModelListReplyContext(Of ActivityPlanYearModel) = Await New ActivityPlanYearProxy(UseMaster, False).GetActivityPlanYearModelListByActivityPlanActivityPlanYearAsync(ActivityPlan, ActivityPlanYear)
        Await LoadListAsync(ServerReply, ClearList)
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' Same append-by-default load, filtered by both plan and academic year.
    ''' </summary>
    Public Async Function GetItemsByActivityPlanAcademicYearAsync(ByVal ActivityPlan As Guid, ByVal AcademicYear As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityPlanYearModel))
        Dim ServerReply As ServerModelListReplyContext(Of ActivityPlanYearModel) = Await New ActivityPlanYearProxy(UseMaster, False).GetActivityPlanYearModelListByActivityPlanAcademicYearAsync(ActivityPlan, AcademicYear)
        Await LoadListAsync(ServerReply, ClearList)
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return ServerReply
    End Function

#End Region

#End Region

#Region "Loads"

    ''' <summary>
    ''' Shared loader for full model lists. It acts only on a successful reply, so a failure leaves
    ''' VmList untouched even when ClearList is True.
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ActivityPlanYearModel), Optional ByVal ClearList As Boolean = True) As Task
        If ServerReply.Success = True Then
            If ClearList = True Then
                VmList.Clear()
            End If
            ' Each model gets its own view model built with this collection and initialised in
            ' turn; the items are awaited one at a time, so they are set up in server order.
            For Each M As ActivityPlanYearModel In ServerReply.ModelList
                Dim ServerReply1 As ServerReplyContext = Await New ActivityPlanYearViewModel(Me, True, M, Nothing, False).InitialiseDataloadAsync
            Next
            ' VmList and VmFilteredList are announced once after the whole batch, not per item.
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
    End Function

    ''' <summary>
    ''' Merges a supplied list of full models into the collection by ActivityPlanYear key without
    ''' clearing it; items already loaded but absent from ItemList are kept as they are.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of ActivityPlanYearModel)) As Task
        For Each M As ActivityPlanYearModel In ItemList
            ' Matching is on the ActivityPlanYear key alone. Example: VmList holds key K1; a model
            ' with K1 replaces that view model's ItemModel, while a model with K2 gets a new view
            ' model.
            Dim VM As ActivityPlanYearViewModel = VmList.Where(Function(x) x.ActivityPlanYear = M.ActivityPlanYear).FirstOrDefault
            If VM Is Nothing Then
                VM = New ActivityPlanYearViewModel(Me, True, M, Nothing, False)
            Else
                ' Reusing the existing view model keeps its identity, so bindings and any current
                ' selection that point at it stay valid while its data changes.
                VM.ItemModel = M
            End If
            ' Both initialisation and linked-table loading run for reused and new items alike, one
            ' after the other; their replies are not checked, and no change notification is raised
            ' here.
            Dim ServerReply As ServerReplyContext = Await VM.InitialiseDataloadAsync()
            Dim ServerReply1 As ServerReplyContext = Await VM.GetLinkedTablesAsync()
        Next
    End Function

#End Region

#Region "Save"

    ''' <summary>
    ''' Saves pending changes in ordered phases; the first failing reply is returned at once and the
    ''' later phases are skipped. An early return also skips AcceptAllChanges at the end, so items
    ''' keep their pending state and a retry sees the same changes.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.ActivityPlanYearUpdate) As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        Dim Proxy As New ActivityPlanYearProxy(UseMaster, False)
        Dim ItemList As New List(Of ActivityPlanYearModel)
        Dim DeletedIDList As New List(Of Guid)
        ' The process-level hook runs on every item, changed or not, before anything is sent, so
        ' any one item can veto the whole save.
        For Each VM As ActivityPlanYearViewModel In VmList
            ServerReply = Await VM.BeforeUpdateProcessUserCodeAsync
            If ServerReply.Success = False Then
                Return ServerReply
            End If
        Next
        ' The item-level hook runs only on items whose model needs an update for this action;
        ' items without a model are skipped.
        For Each VM As ActivityPlanYearViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            ServerReply = Await VM.BeforeUpdateUserCodeAsync
            If ServerReply.Success = False Then
                Return ServerReply
            End If
        Next

        ' Each ItemModel is collected under the same IsUpdateRequired filter used by the hooks, so
        ' the items that ran the hook and those sent to the server match. When nothing qualifies,
        ' the server calls, lookup refresh and sync below are all skipped.
        Dim UpdateList As List(Of ActivityPlanYearModel) = VmList.Where(Function(ActivityPlanYearViewModel) ActivityPlanYearViewModel.ItemModelBase IsNot Nothing AndAlso ActivityPlanYearViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(ActivityPlanYearViewModel) ActivityPlanYearViewModel.ItemModel).ToList
        If UpdateList.Count > 0 Then
            ' All changed models go in one batched call; a failure returns before any lookup
            ' refresh, sync or after-update hook runs.
            ServerReply = Await Proxy.UpdateActivityPlanYearModelListAsync(UpdateList)
            If ServerReply.Success = False Then
                Return ServerReply
            End If
            If ServerReply.Success = True Then
                ' After the save, each added or modified item has its lookup record fetched again
                ' so that derived lookup fields reflect what the server stored.
                For Each VM As ActivityPlanYearViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
                    Dim ServerReplyContext As ServerLKModelReplyContext(Of LKActivityPlanYearModel) = Await Proxy.ActivityPlanYearLookupItemAsync(VM.ActivityPlanYear)
                    ' The lookup model is replaced only when the reply succeeded and both the
                    ' item's lookup view model and the returned model exist; otherwise the old
                    ' lookup data is kept silently.
                    If ServerReplyContext.Success = True AndAlso VM.LKActivityPlanYearViewModel IsNot Nothing AndAlso ServerReplyContext.Model IsNot Nothing Then
                        VM.LKActivityPlanYearViewModel.LKActivityPlanYearModel = ServerReplyContext.Model
                    End If
                Next
            Else
                Return ServerReply
            End If
            ' Builds the sync payload from items still flagged for update whose lookup view model
            ' has ModifyProperties set; other items take no part in the sync calls.
            For Each VM As ActivityPlanYearViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                If VM.LKActivityPlanYearViewModel IsNot Nothing AndAlso VM.LKActivityPlanYearViewModel.ModifyProperties = True Then
                    If VM.ItemModel.IsAddedOrModified Then
                        ' A fresh model is filled field by field from the view model rather than
                        ' sending ItemModel, so any field added to ActivityPlanYearModel must also
                        ' be copied here or it will not reach the sync call.
                        Dim Model As New ActivityPlanYearModel
                        Model.ActivityPlanYear = VM.ActivityPlanYear
                        Model.ActivityPlan = VM.ActivityPlan
                        Model.AcademicYear = VM.AcademicYear
                        Model.ActivityRate = VM.ActivityRate
                        Model.Frequency = VM.Frequency
                        Model.Discount = VM.Discount
                        Model.DiscountType = VM.DiscountType
                        Model.Status = VM.Status
                        Model.ConfirmedDate = VM.ConfirmedDate
                        Model.Quantity = VM.Quantity
                        Model.Term1StartDate = VM.Term1StartDate
                        Model.Term2StartDate = VM.Term2StartDate
                        Model.Term3StartDate = VM.Term3StartDate
                        Model.Term4StartDate = VM.Term4StartDate
                        Model.Term5StartDate = VM.Term5StartDate
                        Model.Term6StartDate = VM.Term6StartDate
                        Model.Term1Sessions = VM.Term1Sessions
                        Model.Term2Sessions = VM.Term2Sessions
                        Model.Term3Sessions = VM.Term3Sessions
                        Model.Term4Sessions = VM.Term4Sessions
                        Model.Term5Sessions = VM.Term5Sessions
                        Model.Term6Sessions = VM.Term6Sessions
                        Model.Term1Cost = VM.Term1Cost
                        Model.Term2Cost = VM.Term2Cost
                        Model.Term3Cost = VM.Term3Cost
                        Model.Term4Cost = VM.Term4Cost
                        Model.Term5Cost = VM.Term5Cost
                        Model.Term6Cost = VM.Term6Cost
                        Model.Term1Invoiced = VM.Term1Invoiced
                        Model.Term2Invoiced = VM.Term2Invoiced
                        Model.Term3Invoiced = VM.Term3Invoiced
                        Model.Term4Invoiced = VM.Term4Invoiced
                        Model.Term5Invoiced = VM.Term5Invoiced
                        Model.Term6Invoiced = VM.Term6Invoiced
                        Model.Virtual = VM.Virtual
                        Model.SchoolYear = VM.SchoolYear
                        Model.NoOfPupils = VM.NoOfPupils
                        ItemList.Add(Model)
                    ElseIf VM.ItemModelBase.IsDeleted Then
                        ' Deleted items contribute only their key to the sync delete list.
                        DeletedIDList.Add(VM.ActivityPlanYear)
                    End If
                End If
            Next
            If ItemList.Count > 0 Then
                ' Added and modified items are synced before deletes; a failure here returns
                ' before the delete sync is attempted.
                ServerReply = Await Proxy.UpdateActivityPlanYearListToSyncAsync(True, ItemList)
                If ServerReply.Success = False Then
                    Return ServerReply
                End If
            End If
            If DeletedIDList.Count > 0 Then
                ' Delete sync runs only when at least one deleted key was collected.
                ServerReply = Await Proxy.DeleteActivityPlanYearListToSyncAsync(True, DeletedIDList)
                If ServerReply.Success = False Then
                    Return ServerReply
                End If
            End If

            ' The after-update hook targets items the model reports as just added, modified or
            ' deleted, a post-save test separate from IsUpdateRequired.
            For Each VM As ActivityPlanYearViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
                ServerReply = Await VM.AfterUpdateUserCodeAsync
                If ServerReply.Success = False Then
                    Return ServerReply
                End If
            Next
            ' Progress is advanced by one per successful batch save, not per item, matching the
            ' single increment made by IncrementUpdateStages.
            If RootViewModel IsNot Nothing Then
                RootViewModel.UpdateProgress += 1
            End If
        End If

        ' The process-level after hook runs on every item even when nothing was saved, so it also
        ' runs after a save with no changes.
        For Each VM As ActivityPlanYearViewModel In VmList
            ServerReply = Await VM.AfterUpdateProcessUserCodeAsync
            If ServerReply.Success = False Then
                ' On failure only the failing item's Modified flag is cleared before returning;
                ' the remaining items keep their flags and AcceptAllChanges does not run.
                VM.Modified = False
                Return ServerReply
            End If
        Next
        ' ToList takes a snapshot first, because removing from a collection while enumerating it
        ' directly is not allowed by the standard .NET collection enumerators.
        For Each VM As ActivityPlanYearViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            ' Changes are accepted before the state test, so the removal below depends on the
            ' state the model holds once accepted; items judged Deleted are taken out of VmList.
            VM.ItemModel.AcceptAllChanges
            If VM.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
                VmList.Remove(VM)
            End If
        Next
        ' Returns the last reply assigned; with an empty VmList this is the new ServerReplyContext
        ' created at the start.
        Return ServerReply
    End Function

#End Region

End Class
