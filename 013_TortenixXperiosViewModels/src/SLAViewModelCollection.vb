' Loads SLA records through SLAProxy into SLAViewModel items, filters and sorts them for the grid,
' and drives a toolbar whose commands move the selected SLA between its "P" and "R" status values,
' record signing and switch edit mode. Academic year and term lookups are loaded once per
' collection; when the collection is a dependency view model, their getters read the parent's or
' root's lists instead of the local fields. Activity collections and schedule or diary flags are
' forwarded from the root view model when it implements IActivityServiceViewModel. Each new
' selection cancels the previous background load and starts one that fetches the school and
' related hire, purchase and tuition data, then raises display properties on the UI thread.
' UpdateListAsync saves in a fixed order: user-code hooks, the server update, lookup refresh, sync
' lists, post hooks, then accepting changes and dropping deleted items.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
''' <summary>
''' SLAViewModelCollection derived from ListBaseViewModelCollection
''' </summary>
Public Class SLAViewModelCollection
    Inherits ListBaseViewModelCollection(Of SLAViewModel)
    Implements IExcelViewModel
    Implements IActivityClientViewModel

#Region "Lookups"
#Region "Lookup Fields"
    ''' <summary>
    ''' Backing list for a non-dependency collection. It stays Nothing until LoadLookupsAsync
    ''' assigns it, and it becomes an empty list rather than Nothing when that load fails.
    ''' </summary>
    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
    ''' <summary>
    ''' Backing list for the term lookup. Nothing means not loaded yet, and LoadListLookupsAsync
    ''' uses that as its load-once guard, so assigning a list here stops any later reload.
    ''' </summary>
    Private m_AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
#End Region
#Region "Lookup Enums"
    ''' <summary>
    ''' Selects which list-level lookup LoadListLookupsAsync fetches. It has a single member, so the
    ''' Select Case below has a single branch.
    ''' </summary>
    Public Enum VMSLAListLookupEnum
        AcademicYearTerm
    End Enum
#End Region

#Region "Lookup Loaders"
    ''' <summary>
    ''' Fetches the requested lookup only while its property still returns Nothing, so repeated
    ''' calls from InitialiseDataloadAsync cost one server round trip at most. The guard reads
    ''' through the property, so for a dependency view model it tests the root's list rather than
    ''' the local field.
    ''' </summary>
    Public Async Function LoadListLookupsAsync(ListLookup As VMSLAListLookupEnum) As Task
        Select Case ListLookup
            Case VMSLAListLookupEnum.AcademicYearTerm
                If AcademicYearTermLK Is Nothing Then
                    'Use Async Await as we dont want to hold up the UI/thread pool. 
                    'Leave destruction to the GarbageCollector
                    Dim DataProxy As New AcademicYearTermProxy(UseMaster, False)
                    Dim ServerReply = Await DataProxy.AcademicYearTermLookupAsync("")
                    ' On failure the list is left as Nothing, so the next call tries the server
                    ' again, and the error is shown to the user.
                    If Not ServerReply.Success Then
                        BaseViewModel.DisplayErrorMessage("Error Loading AcademicYearTerm Lookup", ServerReply.ErrorContext.ToString(), True)
                    Else
                        ' A fresh list replaces any previous one, with each server model wrapped
                        ' in its own lookup view model in server order.
                        AcademicYearTermLK = New List(Of LKAcademicYearTermViewModel)
                        For Each LKAcademicYearTerm In ServerReply.ModelList
                            AcademicYearTermLK.Add(New LKAcademicYearTermViewModel With {.LKAcademicYearTermModel = LKAcademicYearTerm})
                        Next
                        ' Bound controls re-read the lookup only after this notification, because
                        ' assigning the property does not raise it.
                        RaisePropertyChanged("AcademicYearTermLK")
                    End If

                End If
        End Select
    End Function

    ''' <summary>
    ''' Loads the Academic Year lookup once for a non dependant ViewModel
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' LookupsLoaded makes later calls return True at once. GetItemAsync and the GetItemsBy
        ' methods also store this method's result in the flag.
        If Not LookupsLoaded Then
            If Not IsDependancyViewModel Then
                ' The proxy is created inline and never disposed here, unlike the Using blocks
                ' that the SLAProxy calls use further down.
                Dim ServerReply = Await New AcademicYearProxy(UseMaster, False).AcademicYearLookupAsync("")
                Dim AcademicYearList As New List(Of LKAcademicYearViewModel)
                If ServerReply.Success Then
                    For Each LKAcademicYear In ServerReply.ModelList
                        AcademicYearList.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = LKAcademicYear})
                    Next
                    AcademicYearLK = AcademicYearList
                Else
                    ' On failure the lookup becomes an empty list rather than Nothing, and the
                    ' error is shown.
                    AcademicYearLK = New List(Of LKAcademicYearViewModel)
                    BaseViewModel.DisplayErrorMessage("Error Loading AcademicYear Lookup", ServerReply.ErrorContext.ToString(), True)
                End If
                ' AvailableAcademicYearLK is filtered from AcademicYearLK, so both it and the
                ' display name must be re-read once the base list changes, on success and on
                ' failure alike.
                RaisePropertyChanged("AvailableAcademicYearLK")
                RaisePropertyChanged("AcademicYear_DisplayName")
                If Not ServerReply.Success Then Return False
            End If
            ' Not reached when the server call failed, so a failed academic year lookup is
            ' retried. A dependency view model loads nothing itself because its
            ' getters read the parent's lists.
            LookupsLoaded = True
        End If
        ' Also reached when the lookups were already loaded and for a dependency view model, which
        ' loads nothing itself.
        Return True
    End Function

#End Region
#Region "Lookup Properties"
    ''' <summary>
    ''' For a dependency view model the getter reads the parent's "AcademicYearLK" through GetValue,
    ''' so a value assigned through the setter is stored but not returned in that mode.
    ''' </summary>
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AcademicYearLK")
            Else
                Return m_AcademicYearLK
            End If
        End Get
        Set(value As List(Of LKAcademicYearViewModel))
            m_AcademicYearLK = value
        End Set
    End Property
    ''' <summary>
    ''' A dependency view model returns the parent's already filtered list. Otherwise the full
    ''' lookup is passed through FilterLookup under the "AcademicYear" key, which can yield Nothing
    ''' or an empty list while AcademicYearLK is still unloaded.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AvailableAcademicYearLK")
            Else
                'Lookup Filtered Only if RelatedYear is Available.
                Return Me.FilterLookup(Of LKAcademicYearViewModel)("AcademicYear", AcademicYearLK)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Unlike the academic year lookup, a dependency view model reads this list from the root view
    ''' model, not from the parent, so nested collections share one term list.
    ''' </summary>
    Public Property AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        Get
            If IsDependancyViewModel Then
                Return RootViewModel.GetValue(Of List(Of LKAcademicYearTermViewModel))("AcademicYearTermLK")
            Else
                Return m_AcademicYearTermLK
            End If
        End Get
        Set(value As List(Of LKAcademicYearTermViewModel))
            m_AcademicYearTermLK = value
        End Set
    End Property
    ''' <summary>
    ''' Returns Nothing until the term list exists. It is not forwarded in dependency mode: the
    ''' root's list, reached through AcademicYearTermLK, is filtered locally under the
    ''' "AcademicYearTerm" key.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        Get
            If AcademicYearTermLK IsNot Nothing Then 'Lookup filtered only if RelatedYear is Available.
                Return Me.FilterLookup(Of LKAcademicYearTermViewModel)("AcademicYearTerm", AcademicYearTermLK)
            End If
            Return Nothing
        End Get
    End Property
#End Region
#End Region

#Region "Client Framework methods and Properties for Activities and Schedule/Diary views"
    ''' <summary>
    ''' The forwarding properties below all use the same test. When RootViewModel is Nothing, the ?.
    ''' operator passes Nothing to IsAssignableFrom, which returns False, so a missing root takes
    ''' the error branch and yields Nothing.
    ''' </summary>
    Public ReadOnly Property ContactLedgerViewModelCollection() As ContactLedgerViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType) Then
                Return CType(RootViewModel, IActivityServiceViewModel).ContactLedgerViewModelCollection
            Else
                ' This property and the ActivityPlan, PupilActivity and ResourceAssignment ones
                ' call DisplayErrorMessage without the third True argument that the Diary,
                ' ContactActivity and IsParentOn properties pass.
                DisplayErrorMessage("Ref to DLInvoiceViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityManagerViewModel")
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Part of the IActivityClientViewModel contract. It returns the root's shared diary collection
    ''' instead of one owned by this list.
    ''' </summary>
    Public ReadOnly Property DiaryViewModelCollection() As DiaryViewModelCollection Implements IActivityClientViewModel.DiaryViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType) Then
                Return CType(RootViewModel, IActivityServiceViewModel).DiaryViewModelCollection
            Else
                DisplayErrorMessage("Ref to DiaryViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityManagerViewModel", True)
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property ContactActivityViewModelCollection() As ContactActivityViewModelCollection Implements IActivityClientViewModel.ContactActivityViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType) Then
                Return CType(RootViewModel, IActivityServiceViewModel).ContactActivityViewModelCollection
            Else
                DisplayErrorMessage("Ref to ContactActivityViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityManagerViewModel", True)
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType) Then
                Return CType(RootViewModel, IActivityServiceViewModel).ActivityPlanViewModelCollection
            Else
                DisplayErrorMessage("Ref to ActivityPlanViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel")
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property PupilActivityViewModelCollection As PupilActivityViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType) Then
                Return CType(RootViewModel, IActivityServiceViewModel).PupilActivityViewModelCollection
            Else
                DisplayErrorMessage("Ref to PupilActivityViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel")
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType) Then
                Return CType(RootViewModel, IActivityServiceViewModel).ResourceAssignmentViewModelCollection
            Else
                DisplayErrorMessage("Ref to ResourceAssignmentViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel")
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Maps the root's IsChildOnScheduleView flag onto this collection's IsParentOnScheduleView. It
    ''' falls back to False, with an error message, when the root is not an activity service.
    ''' </summary>
    Public ReadOnly Property IsParentOnScheduleView As Boolean Implements IActivityClientViewModel.IsParentOnScheduleView
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType) Then
                Return CType(RootViewModel, IActivityServiceViewModel).IsChildOnScheduleView
            Else
                DisplayErrorMessage("Ref to IsOnScheduleView", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return False
            End If
        End Get
    End Property
    Public ReadOnly Property IsParentOnDiaryView As Boolean Implements IActivityClientViewModel.IsParentOnDiaryView
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType) Then
                Return CType(RootViewModel, IActivityServiceViewModel).IsChildOnDiaryView
            Else
                DisplayErrorMessage("Ref to IsOnDiaryView", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both own-view flags are fixed at False, so this collection never reports itself as being on
    ''' a schedule or diary view. Only the parent-based flags above can be True.
    ''' </summary>
    Public ReadOnly Property IsOnScheduleView As Boolean Implements IActivityClientViewModel.IsOnScheduleView
        Get
            Return False
        End Get
    End Property
    Public ReadOnly Property IsOnDiaryView As Boolean Implements IActivityClientViewModel.IsOnDiaryView
        Get
            Return False
        End Get
    End Property
#End Region

#Region "Fields and Properties"
    ''' <summary>
    ''' Belongs to the most recent selection load. CurrentListViewModelChangedAsync cancels it and
    ''' replaces it on every new selection, so a single load is current at a time.
    ''' </summary>
    Private _CurrentListViewModelChangedCts As CancellationTokenSource
    ''' <summary>
    ''' Keeps a reference to the latest background load. It is assigned but not awaited in this
    ''' class.
    ''' </summary>
    Private _CurrentListViewModelChangedTask As Task

    ''' <summary>
    ''' Collection-level edit flag. EditSLA sets it and CommitSLA clears it, and most toolbar items
    ''' are hidden while it is True.
    ''' </summary>
    Private m_EditMode As Boolean

    Public Property EditMode As Boolean
        Get
            Return m_EditMode
        End Get
        Set(ByVal value As Boolean)
            ' The notifications fire only when ChangePropertyValue reports that the value actually
            ' changed, so setting the same value twice raises nothing.
            If Me.ChangePropertyValue(m_EditMode, value, "") Then
                RaisePropertyChanged("EditMode")
                ' ExpandViewType is computed from EditMode, so it has to be announced alongside
                ' it.
                RaisePropertyChanged("ExpandViewType")
            End If

        End Set
    End Property

    ''' <summary>
    ''' Optional academic year filter. While it is Nothing, GetFilteredList keeps every year.
    ''' </summary>
    Private m_AcademicYear As Guid?
    Public Property AcademicYear As Guid?
        Get
            Return m_AcademicYear
        End Get
        Set(value As Guid?)
            ' Changing the year only raises the notification. Unlike ShowArchive, it does not call
            ' RefreshCollectionList itself.
            If Me.ChangePropertyValue(m_AcademicYear, value, "") Then
                RaisePropertyChanged("AcademicYear")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This flag and ShowFinancialYearInGrid split on BillSchoolsByFinancialYear, so at most one is
    ''' True. For example, with financial-year billing off and ShowYearInGrid True, only this one is
    ''' True. Both are False when ShowYearInGrid is False.
    ''' </summary>
    Public ReadOnly Property ShowAcademicYearInGrid As Boolean
        Get
            Return Not XperiosViewModel.CurrentConfiguration.BillSchoolsByFinancialYear AndAlso ShowYearInGrid
        End Get
    End Property
    Public ReadOnly Property ShowFinancialYearInGrid As Boolean
        Get
            Return XperiosViewModel.CurrentConfiguration.BillSchoolsByFinancialYear AndAlso ShowYearInGrid
        End Get
    End Property

    ''' <summary>
    ''' Defaults to True, so a year column is shown unless a caller turns it off.
    ''' </summary>
    Private m_ShowYearInGrid As Boolean = True
    Public Property ShowYearInGrid As Boolean
        Get
            Return m_ShowYearInGrid
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(m_ShowYearInGrid, value, "") Then
                RaisePropertyChanged("ShowYearInGrid")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Defaults to False, so the contact column stays hidden unless a caller enables it.
    ''' </summary>
    Private m_ShowContactInGrid As Boolean = False
    Public Property ShowContactInGrid As Boolean
        Get
            Return m_ShowContactInGrid
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(m_ShowContactInGrid, value, "") Then
                RaisePropertyChanged("ShowContactInGrid")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Maps the state to a number: 0 with no current item, 1 with an item in edit mode, and 2 with
    ''' an item outside edit mode. It is raised from the EditMode setter and after each selection
    ''' change.
    ''' </summary>
    Public ReadOnly Property ExpandViewType As Integer
        Get
            If CurrentListViewModel Is Nothing Then
                Return 0
            ElseIf EditMode Then
                Return 1
            Else
                Return 2
            End If
        End Get
    End Property

#Region "ShowArchive_Property"
    ''' <summary>
    ''' Defaults to False, so archived SLAs are hidden until the user asks for them.
    ''' </summary>
    Private m_ShowArchive As Boolean = False
    Public Property ShowArchive As Boolean
        Get
            Return m_ShowArchive
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(m_ShowArchive, value, "") Then
                RaisePropertyChanged("ShowArchive")
                ' GetFilteredList reads ShowArchive, so the visible list has to be rebuilt as soon
                ' as the flag changes.
                RefreshCollectionList()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The language string is resolved once, when the instance is created. A later language change
    ''' is not picked up by this instance.
    ''' </summary>
    Private _ShowArchive_ToolTip As String = XperiosLanguage.GetLanguageString("ShowArchivedSLAs_ToolTip", "Show Archived SLA's")
    Public ReadOnly Property ShowArchive_ToolTip As String
        Get
            Return _ShowArchive_ToolTip
        End Get
    End Property

    Private _ShowArchive_Label As String = XperiosLanguage.GetLanguageString("ShowArchived", "Show Archived")
    Public ReadOnly Property ShowArchive_Label As String
        Get
            Return _ShowArchive_Label
        End Get
    End Property

    ''' <summary>
    ''' The archive toggle is offered only when the configuration requires SLAs to be signed.
    ''' </summary>
    Public ReadOnly Property ShowArchive_Visible As Boolean
        Get
            Return XperiosViewModel.CurrentConfiguration.SLARequireSigning
        End Get
    End Property
#End Region

#Region "Column Labels"

    ''' <summary>
    ''' Each column label tries the user-defined label from UserGetLabelDsc first and uses the
    ''' language string, with its built-in fallback text, only when no user label is set.
    ''' </summary>
    Public ReadOnly Property AcademicYear_ColLabel As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("AcademicYear", sLabel) Then
                'No User Defined Label Set
                sLabel = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' The description and contact column labels use only language strings, so a user-defined label
    ''' cannot override them.
    ''' </summary>
    Public ReadOnly Property AcademicYearDsc_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
        End Get
    End Property
    Public ReadOnly Property FinancialYearDsc_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("FinancialYearDsc", "Financial Year")
        End Get
    End Property
    Public ReadOnly Property ContactName_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
        End Get
    End Property

    Public ReadOnly Property ServiceTypeDsc_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
        End Get
    End Property

    Public ReadOnly Property AgreementDate_ColLabel As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("AgreementDate", sLabel) Then
                'No User Defined Label Set
                sLabel = XperiosLanguage.GetLanguageString("AgreementDate", "Agreement Date")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property AgreementSigned_ColLabel As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("AgreementSigned", sLabel) Then
                'No User Defined Label Set
                sLabel = XperiosLanguage.GetLanguageString("AgreementSigned", "Agreement Signed")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Archive_ColLabel As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("Archive", sLabel) Then
                'No User Defined Label Set
                sLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ContactID_ColLabel As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ContactID", sLabel) Then
                'No User Defined Label Set
                sLabel = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property LastEmailNotification_ColLabel As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("LastEmailNotification", sLabel) Then
                'No User Defined Label Set
                sLabel = XperiosLanguage.GetLanguageString("LastEmailNotification", "Last Email Notification")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property PONumber_ColLabel As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("PONumber", sLabel) Then
                'No User Defined Label Set
                sLabel = XperiosLanguage.GetLanguageString("PONumber", "PONumber")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property SignedBy_ColLabel As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("SignedBy", sLabel) Then
                'No User Defined Label Set
                sLabel = XperiosLanguage.GetLanguageString("SignedBy", "Signed By")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property SLA_ColLabel As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("SLA", sLabel) Then
                'No User Defined Label Set
                sLabel = XperiosLanguage.GetLanguageString("SLA", "SLA")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Status_ColLabel As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("Status", sLabel) Then
                'No User Defined Label Set
                sLabel = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return sLabel
        End Get
    End Property

#End Region
#End Region

#Region "Constructor Methods"
    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="RootViewModel"></param>
    ''' <param name="ParentViewModel"></param>
    ''' <param name="IsDependancyViewModel"></param>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel,
                         ByVal ParentViewModel As IUpdateableViewModel,
                         Optional ByVal IsDependancyViewModel As Boolean = True)
        ' IsDependancyViewModel defaults to True, so a collection counts as a dependency unless
        ' the caller says otherwise. That choice decides whether the lookups are loaded locally or
        ' read from the parent or root.
        MyBase.New()

        ' Root, parent and dependency flag are all set before InitialiseViewModel runs, which is
        ' the last step.
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        'Set ViewModel as not being Complex
        Me.ComplexViewModel = False
        'Initialise
        InitialiseViewModel()
    End Sub
#End Region
#Region "UpdateProgress Methods"
    ''' <summary>
    ''' Adds at most one update stage per call, however many items are pending. For example, three
    ''' modified items and one deleted item still raise UpdateStages by 1. A list with no pending
    ''' items leaves it unchanged.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If RootViewModel IsNot Nothing Then
            With Me
                If .VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
                    RootViewModel.UpdateStages += 1
                End If
            End With
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Edit state follows the selection. If the old item was in edit mode, it returns to view mode
    ''' and the new item takes edit mode. The new item's full load starts on the thread pool and is
    ''' neither awaited nor checked. The base class still decides the return value.
    ''' </summary>
    Public Overrides Function BeforeCurrentListViewModelChanged(ByVal OriginalListViewModel As SLAViewModel, ByVal NewListViewModel As SLAViewModel) As Boolean
        If OriginalListViewModel IsNot Nothing AndAlso OriginalListViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
            OriginalListViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode
            If NewListViewModel IsNot Nothing Then
                NewListViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode

                Task.Run(Async Function()
                             Dim ServerReply = Await NewListViewModel.EnsureItemLoadedAsync()
                         End Function
                )
            End If
        End If
        Return MyBase.BeforeCurrentListViewModelChanged(OriginalListViewModel, NewListViewModel)
    End Function

    ''' <summary>
    ''' Sets the view mode of the newly selected SLA and loads its related data in the background
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Async Function CurrentListViewModelChangedAsync(Value As SLAViewModel) As Task(Of Boolean)
        ' In collection edit mode, only a newly added item is switched to edit mode and an
        ' existing item keeps its mode. Outside edit mode, every selected item is forced to view
        ' mode.
        If Value IsNot Nothing Then
            If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                If Value.ItemModel IsNot Nothing AndAlso Value.ItemModel.IsAdded() Then
                    Value.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode
                End If
            Else
                Value.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode
            End If

            'Cancel any load still running for a previous selection
            _CurrentListViewModelChangedCts?.Cancel()
            ' The token goes only to Task.Run. The load calls inside do not take it, so the catch
            ' below handles a cancellation raised by Task.Run itself.
            _CurrentListViewModelChangedCts = New CancellationTokenSource()
            Dim Token = _CurrentListViewModelChangedCts.Token
            _CurrentListViewModelChangedTask = Task.Run(Async Function()
                                                            ' The screen-update scope covers the whole load and
                                                            ' is disposed by Using, whether the load completes,
                                                            ' fails or is cancelled.
                                                            Using ScreenUpdate As New UnitOfScreenUpdate(Me, "Loading", 1, 2)
                                                                Try
                                                                    ' The three related-data loads run in sequence and
                                                                    ' only after the school loaded successfully. When
                                                                    ' the school load fails, the item keeps whatever
                                                                    ' related data it had.
                                                                    Dim ServerReply = Await Value.EnsureSchoolLoadedAsync()
                                                                    If ServerReply.Success Then
                                                                        Await Value.LoadRelatedHireDataAsync()
                                                                        Await Value.LoadRelatedPurchaseDataAsync()
                                                                        Await Value.LoadRelatedTuitionDataAsync()
                                                                        ' This code runs on a thread-pool thread, so the
                                                                        ' derived totals and section visibility are raised
                                                                        ' through InvokeUI so that bindings update on the UI
                                                                        ' thread.
                                                                        Bootstrapper.PlatformHelper.InvokeUI(Sub()
                                                                                                                 Value.RaisePropertyChanged("TotalDuration_Formatted")
                                                                                                                 Value.RaisePropertyChanged("TotalCost_Formatted")
                                                                                                                 Value.RaisePropertyChanged("ShowSLATuition")
                                                                                                                 Value.RaisePropertyChanged("ShowSLAHire")
                                                                                                                 Value.RaisePropertyChanged("ShowSLAPurchase")
                                                                                                             End Sub)
                                                                    End If
                                                                Catch ex As OperationCanceledException
                                                                    'Superseded by a newer selection
                                                                End Try
                                                            End Using
                                                            Return Task.CompletedTask
                                                        End Function, Token)
        End If

        ' The toolbar refresh and root notification run even when Value is Nothing, which lets the
        ' root react to a cleared selection, but only when a root exists.
        If RootViewModel IsNot Nothing Then
            ToolbarCoordinator.RefreshToolbarOnce()
            RootViewModel.ChildViewModelChanged(Value)
        End If
        RaisePropertyChanged("ExpandViewType")
        ' The result is always True. The background load's outcome is never reported through this
        ' return value.
        Return Await Task.FromResult(True)
    End Function


    ''' <summary>
    ''' Override used to set the Root ViewModel as Modified
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub ModifiedChanged()
        ' A change to True propagates to the root, but a change to False does not clear the root's
        ' flag.
        If Modified Then RootViewModel.Modified = True
        MyBase.ModifiedChanged()
    End Sub

#Region "List Methods"
    ''' <summary>
    ''' Overridable Function GetFilteredList - Returns a Filtered List of the list 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetFilteredList() As IEnumerable(Of SLAViewModel)
        ' Archived SLAs are dropped unless ShowArchive is set, then the optional year filter is
        ' applied. Items with a ContactID_Archive other than 0 are always excluded. The rest are
        ' ordered by ContactName, then by AcademicYear_AcademicYearNo.
        Dim FilteredList = VmList.Where(Function(x) x.Archive = False OrElse ShowArchive)

        If AcademicYear.HasValue Then
            FilteredList = FilteredList.Where(Function(x) x.AcademicYear = AcademicYear)
        End If
        Return FilteredList.Where(Function(x) x.ContactID_Archive = 0).OrderBy(Function(x) x.ContactName).ThenBy(Function(x) x.AcademicYear_AcademicYearNo)

    End Function
#End Region

#Region "ListView Methods"
    ''' <summary>
    ''' Determines if the Grid associated with the List should be visible
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function ListViewModelVisible() As Boolean

        ' Is compares exact types, so a subclass of ContactViewModel falls through to True. With a
        ' ContactViewModel root that has a school, the grid shows only while the school's
        ' SelectedTabIndex equals 6.
        If RootViewModel.GetType Is GetType(ContactViewModel) AndAlso CType(RootViewModel, ContactViewModel).SchoolViewModel IsNot Nothing Then
            Return CType(RootViewModel, ContactViewModel).SchoolViewModel.SelectedTabIndex = 6
        End If

        Return True
    End Function

#End Region

#Region "IExcellViewModel Fields and Properties"
    ''' <summary>
    ''' The identifier of the bound data grid, held for IExcelViewModel. It raises a change
    ''' notification only when the value actually changes.
    ''' </summary>
    Private m_DataGridUID As String
    Public Property DataGridUID As String Implements IExcelViewModel.DataGridUID
        Get
            Return m_DataGridUID
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(m_DataGridUID, value, "") Then
                RaisePropertyChanged("DataGridUID")
            End If
        End Set
    End Property

    Private m_CurrentExportRecord As Integer
    ''' <summary>
    ''' Export progress counter for IExcelViewModel. It follows the same change-guarded notification
    ''' pattern as the other properties.
    ''' </summary>
    Public Property CurrentExportRecord As Integer Implements IExcelViewModel.CurrentExportRecord
        Get
            Return m_CurrentExportRecord
        End Get
        Set(value As Integer)
            If Me.ChangePropertyValue(m_CurrentExportRecord, value, "") Then
                RaisePropertyChanged("CurrentExportRecord")
            End If
        End Set
    End Property

    ''' <summary>
    ''' An auto-implemented property, so it returns whatever delegate was last assigned and Nothing
    ''' before that.
    ''' </summary>
    Property GetFilteredDataAction As System.Func(Of System.Collections.Generic.List(Of Object)) Implements IExcelViewModel.GetFilteredDataAction
#End Region

#Region "SLA Manager"
    ''' <summary>
    ''' Function that Adds an SLA record to the Collection and updates the RootViewModel
    ''' </summary>
    ''' <param name="NewSLAModel"></param>
    ''' <remarks></remarks>
    Public Sub AddSLA(ByVal NewSLAModel As SLAModel)
        ' The lookup model copies five key fields of the new SLA, so the lookup row agrees with
        ' the full model from the start.
        Dim LKSLAModel = New LKSLAModel With {
            .SLA = NewSLAModel.SLA,
            .ContactID = NewSLAModel.ContactID,
            .AgreementDate = NewSLAModel.AgreementDate,
            .AcademicYear = NewSLAModel.AcademicYear,
            .Status = NewSLAModel.Status
        }
        ' The new item receives this collection as its first argument, plus both the full model
        ' and its lookup. Marking the root and parent modified makes the new SLA part of the next
        ' save.
        Dim SLAViewModel = New SLAViewModel(Me, True, NewSLAModel, New LKSLAViewModel With {.LKSLAModel = LKSLAModel}, False)
        RootViewModel.Modified = True
        ParentViewModel.Modified = True
        ToolbarCoordinator.RefreshToolbarOnce()
    End Sub

    Public Sub RefreshSLAStructures(ContactID As Guid, AcademicYear As Guid)
        ' Every item whose ContactID and AcademicYear both match has its tuition selection
        ' collection set to Nothing. Other items are left alone, and no match means nothing
        ' changes.
        For Each SLAViewModel In VmList.Where(Function(x) x.ContactID = ContactID AndAlso x.AcademicYear = AcademicYear)
            SLAViewModel.Debtor_SelectSLATuitionViewModelCollection = Nothing
        Next
    End Sub
#End Region

#Region "Toolbar Items"

    ''' <summary>
    ''' The base items come first, followed by a separator and nine SLA items. Each item asks
    ''' ShowToolBarTool with its own key for visibility. The ButtonPath differs from the key for
    ''' RevokeSLA, PrintSLA, EditSLA and CommitSLA.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        MyBase.DefineMenuToolBar()
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep1", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ShowSLAByTerm", .ToolBarToolTip = XperiosLanguage.GetLanguageString("ShowSLAByTerm", "Show SLA By Term"), .ButtonPath = "ShowSLAByTerm", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ShowSLAByTerm")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ShowSLAByYear", .ToolBarToolTip = XperiosLanguage.GetLanguageString("ShowSLAByYear", "Show SLA By Year"), .ButtonPath = "ShowSLAByYear", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ShowSLAByYear")})

        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ReleaseSLA", .ToolBarToolTip = XperiosLanguage.GetLanguageString("ReleaseSLA", "Release SLA"), .ButtonPath = "ReleaseSLA", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ReleaseSLA")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RevokeSLA", .ToolBarToolTip = XperiosLanguage.GetLanguageString("RevokeSLA", "Revoke SLA for Signing"), .ButtonPath = "RevokeItem", .ToolBarItemVisibleAction = Function() ShowToolBarTool("RevokeSLA")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RequestSLASigning", .ToolBarToolTip = XperiosLanguage.GetLanguageString("RequestSLASigning", "Request SLA Signing"), .ButtonPath = "RequestSLASigning", .ToolBarItemVisibleAction = Function() ShowToolBarTool("RequestSLASigning")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "SLASigned", .ToolBarToolTip = XperiosLanguage.GetLanguageString("SLASigned", "SLA Signed"), .ButtonPath = "SLASigned", .ToolBarItemVisibleAction = Function() ShowToolBarTool("SLASigned")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "PrintSLA", .ToolBarToolTip = XperiosLanguage.GetLanguageString("PrintSLA", "Print SLA"), .ButtonPath = "Print", .ToolBarItemVisibleAction = Function() ShowToolBarTool("PrintSLA")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "EditSLA", .ToolBarToolTip = XperiosLanguage.GetLanguageString("EditSLA", "Edit SLA"), .ButtonPath = "EditRecord", .ToolBarItemVisibleAction = Function() ShowToolBarTool("EditSLA")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "CommitSLA", .ToolBarToolTip = XperiosLanguage.GetLanguageString("CommitSLA", "Commit SLA Change"), .ButtonPath = "SLACommit", .ToolBarItemVisibleAction = Function() ShowToolBarTool("CommitSLA")})
        Return ToolBarItems
    End Function


    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        ' A value from the base class always wins. The keys below are only consulted when the base
        ' returns no value, and any other key returns that empty Nullable.
        Dim bOverrideVisibility As Boolean? = MyBase.ShowToolBarTool(ToolBarItemKey)
        If Not bOverrideVisibility.HasValue Then
            Select Case ToolBarItemKey
                Case "SaveDetails"
                    Return Modified
                Case "SelectCheckBox"
                    Return Not EditMode
                Case "ExportToExcel"
                    Return True
                Case "ShowSLAByTerm"
                    ' The two view toggles exclude each other: a current item showing by year
                    ' offers ShowSLAByTerm, and one showing by term offers ShowSLAByYear. Both are
                    ' hidden for archived items and in edit mode.
                    Return EditMode = False AndAlso CurrentListViewModel IsNot Nothing AndAlso CurrentListViewModel.ShowByYear = True AndAlso CurrentListViewModel.Archive = False
                Case "ShowSLAByYear"
                    Return EditMode = False AndAlso CurrentListViewModel IsNot Nothing AndAlso CurrentListViewModel.ShowByYear = False AndAlso CurrentListViewModel.Archive = False
                Case "ReleaseSLA"
                    ' Release is offered only for status "P". ProcessCommandAsync then moves the
                    ' item to "R", which enables Revoke, RequestSLASigning and, once conditions
                    ' allow, SLASigned.
                    Return CurrentListViewModel IsNot Nothing AndAlso EditMode = False AndAlso CurrentListViewModel.Status = "P"
                Case "RevokeSLA"
                    Return CurrentListViewModel IsNot Nothing AndAlso EditMode = False AndAlso CurrentListViewModel.Status = "R" AndAlso CurrentListViewModel.Archive = False
                Case "RequestSLASigning"
                    ' A signing request needs status "R", an unarchived and not yet signed item,
                    ' and a configuration that requires signing.
                    Return CurrentListViewModel IsNot Nothing AndAlso EditMode = False AndAlso CurrentListViewModel.Status = "R" AndAlso CurrentListViewModel.Archive = False AndAlso CurrentListViewModel.AgreementSigned Is Nothing AndAlso XperiosViewModel.CurrentConfiguration.SLARequireSigning
                Case "SLASigned"
                    ' Marking an SLA as signed needs everything RequestSLASigning needs plus a
                    ' PONumber that is not empty. For example, status "R", no signed date and an
                    ' empty PONumber keeps the item hidden.
                    Return CurrentListViewModel IsNot Nothing AndAlso EditMode = False AndAlso CurrentListViewModel.Status = "R" AndAlso CurrentListViewModel.AgreementSigned Is Nothing AndAlso CurrentListViewModel.PONumber <> "" AndAlso XperiosViewModel.CurrentConfiguration.SLARequireSigning AndAlso CurrentListViewModel.Archive = False
                Case "PrintSLA"
                    Return CurrentListViewModel IsNot Nothing AndAlso EditMode = False AndAlso CurrentListViewModel.Archive = False
                Case "EditSLA"
                    Return CurrentListViewModel IsNot Nothing AndAlso EditMode = False AndAlso CurrentListViewModel.Archive = False
                Case "CommitSLA"
                    ' CommitSLA is the only SLA item shown in edit mode. All the others check
                    ' EditMode = False, except ShowSLAByTerm and ShowSLAByYear, which test it
                    ' first.
                    Return EditMode
            End Select
        End If
        Return bOverrideVisibility
    End Function
#End Region

#Region "DataLoader, Editing and Command Methods"
    ''' <summary>
    ''' Function used to Initialise Model data on the ViewModel.  
    ''' Allows us to defer this to later in the creation, binding and loading process.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        'Load Lookup data - in the first call.Can be called again in which case the lookup is maintained.

        Await LoadListLookupsAsync(VMSLAListLookupEnum.AcademicYearTerm)
        ' The term lookup loads before the base data load. A failed lookup shows its own message
        ' but never changes the reply returned here.
        Return Await MyBase.InitialiseDataloadAsync()
    End Function

    ''' <summary>
    ''' Command Process Method 
    ''' </summary>
    ''' <param name="Param"></param>
    ''' <remarks></remarks>
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        ' The command keys match the toolbar keys. Each SLA command acts on CurrentListViewModel,
        ' which the toolbar visibility rules only offer when a current item exists.
        Select Case CStr(Param)
            Case "ShowSLAByTerm"
                ' Flipping ShowByYear and then refreshing the toolbar swaps which of the two view
                ' toggles is visible.
                CurrentListViewModel.ShowByYear = False
                ToolbarCoordinator.RefreshToolbarOnce()
                Return New CommandReplyContext(True)

            Case "ShowSLAByYear"
                CurrentListViewModel.ShowByYear = True
                ToolbarCoordinator.RefreshToolbarOnce()
                Return New CommandReplyContext(True)
            Case "ReleaseSLA"
                ' The full item must load first. The status changes to "R" before the sign request
                ' is sent and reverts to "P" if the request fails. Only a successful request marks
                ' the root modified, so the change is saved.
                Dim ServerReply = Await CurrentListViewModel.EnsureItemLoadedAsync
                If Not ServerReply.Success Then Return ServerReply.ToCommandReplyContext(True)
                CurrentListViewModel.Status = "R"
                ServerReply = Await CurrentListViewModel.SendSLASignRequestAsync()
                If Not ServerReply.Success Then
                    CurrentListViewModel.Status = "P"
                    Return ServerReply.ToCommandReplyContext(True)
                End If
                RootViewModel.Modified = True
                ToolbarCoordinator.RefreshToolbarOnce()

                Return New CommandReplyContext(True)

            Case "RevokeSLA"
                ' Revoking returns the status to "P" and clears the signed date, which makes
                ' ReleaseSLA visible again. The result of the load is not checked.
                Dim ServerReply = Await CurrentListViewModel.EnsureItemLoadedAsync
                CurrentListViewModel.Status = "P"
                CurrentListViewModel.AgreementSigned = Nothing
                ToolbarCoordinator.RefreshToolbarOnce()
                Return New CommandReplyContext(True)

            Case "RequestSLASigning"
                ' Sends the sign request again without changing the status and then marks the root
                ' modified. Neither reply is checked.
                Dim ServerReply = Await CurrentListViewModel.EnsureItemLoadedAsync
                ServerReply = Await CurrentListViewModel.SendSLASignRequestAsync()
                RootViewModel.Modified = True
                ToolbarCoordinator.RefreshToolbarOnce()
                Return New CommandReplyContext(True)

            Case "SLASigned"
                ' Stamps the local current time and the current user's ID. The non-Nothing
                ' AgreementSigned then hides both RequestSLASigning and SLASigned.
                Dim ServerReply = Await CurrentListViewModel.EnsureItemLoadedAsync
                CurrentListViewModel.AgreementSigned = Date.Now
                CurrentListViewModel.SignedBy = XperiosViewModel.CurrentUserModel.UserID
                ToolbarCoordinator.RefreshToolbarOnce()
                Return New CommandReplyContext(True)

            Case "PrintSLA"
                CurrentListViewModel.PrintSLA()
                Return New CommandReplyContext(True)

            Case "EditSLA"
                ' EditMode is set before the item loads, so ExpandViewType switches to 1 at once.
                ' ViewMode is raised only after the load.
                EditMode = True
                Dim ServerReply = Await CurrentListViewModel.EnsureItemLoadedAsync
                RaisePropertyChanged("ViewMode")
                ToolbarCoordinator.RefreshToolbarOnce()
                Return New CommandReplyContext(True)

            Case "CommitSLA"
                ' Committing only leaves edit mode and refreshes the toolbar. Nothing is sent to
                ' the server here; that happens when UpdateListAsync runs.
                EditMode = False
                RaisePropertyChanged("ViewMode")
                ToolbarCoordinator.RefreshToolbarOnce()
                Return New CommandReplyContext(True)

            Case Else
                ' Any other key, such as SaveDetails or ExportToExcel, is handled by the base
                ' class.
                Return Await MyBase.ProcessCommandAsync(Param)
        End Select

    End Function

    ''' <summary>
    ''' Function GetLookupAsync - Refreshes a IO Lookup Item based on supplied ID - primarily from Audit trail
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <remarks></remarks>
    Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of SLAViewModel))
        ' Fetches a single lookup row by ID and builds an item with no full model, only the
        ' lookup. It initialises the item, returns it in the reply and makes it the current item.
        ' On failure the reply carries the error and the list is untouched.
        Dim ServerObjectReply = New ServerObjectReplyContext(Of SLAViewModel)
        'Prepare Proxy 
        Using DataProxy As SLAProxy = New SLAProxy(UseMaster, False)
            Dim LookupReply = Await DataProxy.SLALookupItemAsync(ID)


            If LookupReply.Success Then
                'Create Lookup from Passed in ID
                Dim LookupRecordVm = New SLAViewModel(Me, True, Nothing, New LKSLAViewModel With {.LKSLAModel = LookupReply.Model}, False)
                'Initialise Lookup Record
                Dim ServerReply = Await LookupRecordVm.InitialiseDataloadAsync
                'Return Lookup as the Reply Model
                ServerObjectReply.ReplyObject = LookupRecordVm
                'Make the Newly Created Lookup record the current item.
                Await SetCurrentListItemAsync(LookupRecordVm)
            Else
                ServerObjectReply.SetError(LookupReply.ErrorContext, "")
            End If
        End Using

        Return ServerObjectReply
    End Function

    ''' <summary>
    ''' Function GetLookupLisyAsync - Returns a Lookup Items Collection - Primary Use is to place in a ComboBox.
    ''' </summary>
    ''' <param name="Predicate"></param>
    ''' <param name="ClearList"></param>
    ''' <remarks></remarks>
    Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' ClearList defaults to True, so the list is emptied before the server call. A failed call
        ' then returns with the list already cleared. No duplicate check is made, unlike the
        ' GetLookupBy methods further down.
        If ClearList Then
            VmList.Clear()
        End If
        'Prepare Proxy 
        Using DataProxy As SLAProxy = New SLAProxy(UseMaster, False)
            Dim ModelLookupReply = Await DataProxy.SLALookupAsync(Predicate)
            If ModelLookupReply.Success Then
                'Add new record if not already there.

                For Each Lookup In ModelLookupReply.ModelList
                    Dim LookupVm = New SLAViewModel(Me, True, Nothing, New LKSLAViewModel With {.LKSLAModel = Lookup}, False)
                    'Initialise Lookup Record
                    Dim ServerReply = Await LookupVm.InitialiseDataloadAsync
                Next
            Else
                Return ModelLookupReply.ToServerReplyContext
            End If
        End Using

        ' The visible list is rebuilt only after every lookup item is initialised, and only on
        ' success.
        RefreshCollectionList()
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Function GetLookupListAsync - Returns a Lookup List Collection based on SLA Academic Year ID
    ''' </summary>
    ''' <param name="AcademicYear"></param>
    ''' <remarks></remarks>
    Public Async Function GetLookupByAcademicYearAsync(AcademicYear As Guid) As Task(Of ServerReplyContext)
        'Prepare Proxy 
        Using DataProxy As SLAProxy = New SLAProxy()
            ' When called with a single Guid argument, Visual Basic overload resolution chooses
            ' this overload over the one with an optional ClearList. This one neither clears nor
            ' de-duplicates the list and does not initialise the items it creates.
            Dim ModelLookupReply = Await DataProxy.GetLookupByAcademicYearAsync(AcademicYear)
            If ModelLookupReply.Success Then
                For Each Lookup In ModelLookupReply.ModelList
                    Dim LookupVm = New SLAViewModel(Me, True, Nothing, New LKSLAViewModel With {.LKSLAModel = Lookup}, False)
                Next
            Else
                Return ModelLookupReply.ToServerReplyContext
            End If
        End Using

        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Passing ClearList explicitly reaches this overload. When it is False, duplicates are skipped
    ''' by SLA: with X already listed and the server returning X and Y, only Y is added. It does not
    ''' call RefreshCollectionList.
    ''' </summary>
    Public Async Function GetLookupByAcademicYearAsync(AcademicYear As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            VmList.Clear()
        End If
        'Prepare Proxy 
        Using DataProxy As SLAProxy = New SLAProxy(UseMaster, False)
            Dim ServerReply = Await DataProxy.SLALookupByAcademicYearAsync(AcademicYear)
            If ServerReply.Success Then
                'Add new record if not already there.
                For Each SLAModel In ServerReply.ModelList
                    If ClearList = False Then
                        If VmList.Any(Function(x) x.SLA = SLAModel.SLA) Then
                            Continue For
                        End If
                    End If
                    Dim vm = New SLAViewModel(Me, True, Nothing, New LKSLAViewModel With {.LKSLAModel = SLAModel}, False)
                    Await vm.InitialiseDataloadAsync()
                Next
            Else
                Return ServerReply.ToServerReplyContext
            End If
        End Using
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Same flow as the academic-year lookup, keyed by contact: clear when asked, skip SLAs already
    ''' present when not clearing, and initialise each new item.
    ''' </summary>
    Public Async Function GetLookupByContactIDAsync(ContactID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            VmList.Clear()
        End If
        'Prepare Proxy 
        Using DataProxy As SLAProxy = New SLAProxy(UseMaster, False)
            Dim ServerReply = Await DataProxy.SLALookupByContactIDAsync(ContactID)
            If ServerReply.Success Then
                'Add new record if not already there.
                For Each SLAModel In ServerReply.ModelList
                    If ClearList = False Then
                        If VmList.Any(Function(x) x.SLA = SLAModel.SLA) Then
                            Continue For
                        End If
                    End If
                    Dim vm = New SLAViewModel(Me, True, Nothing, New LKSLAViewModel With {.LKSLAModel = SLAModel}, False)
                    Await vm.InitialiseDataloadAsync()
                Next
            Else
                Return ServerReply.ToServerReplyContext
            End If
        End Using

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Same flow again, keyed by the SignedBy ID, with the same clearing and duplicate rules.
    ''' </summary>
    Public Async Function GetLookupBySignedByAsync(SignedBy As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            VmList.Clear()
        End If
        'Prepare Proxy 
        Using DataProxy As SLAProxy = New SLAProxy(UseMaster, False)
            Dim ServerReply = Await DataProxy.SLALookupBySignedByAsync(SignedBy)
            If ServerReply.Success Then
                'Add new record if not already there.
                For Each SLAModel In ServerReply.ModelList
                    If ClearList = False Then
                        If VmList.Any(Function(x) x.SLA = SLAModel.SLA) Then
                            Continue For
                        End If
                    End If
                    Dim vm = New SLAViewModel(Me, True, Nothing, New LKSLAViewModel With {.LKSLAModel = SLAModel}, False)
                    Await vm.InitialiseDataloadAsync()
                Next
            Else
                Return ServerReply.ToServerReplyContext
            End If
        End Using

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Function GetItemAsync - Similar to GetItem in ViewModel - but Retrieves Multiple Items and creates a List of new ViewModels
    ''' against the Model Response
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <remarks></remarks>
    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        ' The list is cleared and rebuilt only when the server returns a model. A successful reply
        ' with no model leaves the existing items in place.
        Dim ModelReply = Await New SLAProxy(UseMaster, False).GetSLAModelAsync(ID)
        'Add new record if not already there.
        If ModelReply.Success Then
            If ModelReply.Model IsNot Nothing Then
                'Create Once
                VmList.Clear()

                Await (New SLAViewModel(Me, True, ModelReply.Model, Nothing, False)).InitialiseDataloadAsync()
                If IsDependancyViewModel = False Then
                    'Load Lookups after as we maybe called by an UnPopulated Lookup Process
                    Me.LookupsLoaded = Await LoadLookupsAsync()
                End If
                'Update CollectionList
                RaisePropertyChanged("VmList")
                RaisePropertyChanged("VmFilteredList")
            End If
        End If

        Return ModelReply
    End Function

    ''' <summary>
    '''  Function GetListAsync - Called from a Parent to retrieve multiple records
    ''' </summary>
    ''' <param name="Offset"></param>
    ''' <param name="Take"></param>
    ''' <remarks></remarks>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        'Prepare Proxy 
        Using DataProxy As SLAProxy = New SLAProxy(UseMaster, False)
            'Get the response
            Dim ModelReply = Await DataProxy.GetSLAModelListAsync(IncludeArchive:=XperiosViewModel.IncludeArchive, Offset:=Offset, Take:=Take)
            'Load the list within this collection view model
            Await LoadListAsync(ModelReply, Offset = 0)

            ' Paging: Offset 0 clears the list before loading, while any other offset appends. For
            ' example, Offset 0 with Take 50 replaces the list, and Offset 50 adds the next page.
            ' IncludeArchive comes from the global view model, not from ShowArchive.
            Return ModelReply.ToServerReplyContext
        End Using
    End Function

    ''' <summary>
    ''' Function GetItemsByAcademicYearAsync - Retrieves Multiple Items and creates a List of new ViewModels
    ''' against the Model Response
    ''' </summary>
    ''' <param name="AcademicYear"></param>
    ''' <remarks></remarks>
    Public Async Function GetItemsByAcademicYearAsync(ByVal AcademicYear As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of SLAModel))
        'Wait Returning the SQL record.
        Dim ModelReply = Await New SLAProxy(UseMaster, False).GetSLAModelListByAcademicYearAsync(AcademicYear)

        'Hydrate the  list in this collection view model
        Await LoadListAsync(ModelReply, ClearList)
        'Dont Load Lookups as it is called from the Lookup Loader
        If IsDependancyViewModel = False Then
            'Load Lookups after as we maybe called by an UnPopulated Lookup Process
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        ' ClearList defaults to False here, the opposite of the GetLookupBy methods, so repeated
        ' calls append. LoadListAsync does not skip duplicates.
        Return ModelReply
    End Function

    ''' <summary>
    ''' Function GetItemsByContactAsync - Retrieves Multiple Items and creates a List of new ViewModels
    ''' against the Model Response
    ''' </summary>
    ''' <param name="ContactID"></param>
    ''' <remarks></remarks>
    Public Async Function GetItemsByContactIDAsync(ByVal ContactID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of SLAModel))
        'Wait Returning the SQL record.
        Dim ModelReply = Await New SLAProxy(UseMaster, False).GetSLAModelListByContactIDAsync(ContactID)

        'Hydrate the  list in this collection view model
        Await LoadListAsync(ModelReply, ClearList)

        ' Non-dependency collections load the lookups after the items and record the result in
        ' LookupsLoaded.
        If IsDependancyViewModel = False Then
            'Load Lookups after as we maybe called by an UnPopulated Lookup Process
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return ModelReply
    End Function

    ''' <summary>
    ''' Function GetItemsBySignedByAsync - Retrieves Multiple Items and creates a List of new ViewModels
    ''' against the Model Response
    ''' </summary>
    ''' <param name="SignedBy"></param>
    ''' <remarks></remarks>
    Public Async Function GetItemsBySignedByAsync(ByVal SignedBy As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of SLAModel))
        'Wait Returning the SQL record.
        Dim ModelReply = Await New SLAProxy(UseMaster, False).GetSLAModelListBySignedByAsync(SignedBy)

        'Hydrate the  list in this collection view model
        Await LoadListAsync(ModelReply, ClearList)

        If IsDependancyViewModel = False Then
            'Load Lookups after as we maybe called by an UnPopulated Lookup Process
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return ModelReply
    End Function

    ''' <summary>
    ''' Procedure used to Map between Model and ViewModel.
    ''' </summary>
    ''' <param name="ServerReply"></param>
    ''' <param name="ClearList"></param>
    ''' <remarks></remarks>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of SLAModel), Optional ByVal ClearList As Boolean = True) As Task
        ' A failed reply returns before anything is cleared, so the existing items survive.
        ' Without this check the list could be emptied and then left empty.
        If Not ServerReply.Success Then
            Return
        End If
        If ClearList Then
            VmList.Clear()
        End If
        'Add new record if not already there.
        For Each Model In ServerReply.ModelList
            ' The models are wrapped and initialised one at a time, in server order, with no
            ' duplicate check.
            Await (New SLAViewModel(Me, True, Model, Nothing, False)).InitialiseDataloadAsync()
        Next

        RaisePropertyChanged("VmList")
        RaisePropertyChanged("VmFilteredList")
    End Function

    ''' <summary>
    ''' Procedure used to Map a Dependant List between Model and ViewModel.
    ''' </summary>
    ''' <param name="ItemList"></param>
    ''' <remarks></remarks>
    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of SLAModel)) As Task
        ' Items are matched by SLA. A match gets its ItemModel replaced, anything else becomes a
        ' new item, and both are initialised and have their linked tables loaded. Existing items
        ' missing from ItemList are left in place.
        For Each Model In ItemList
            Dim SLAViewModel = VmList.Where(Function(x) x.SLA = Model.SLA).FirstOrDefault
            If SLAViewModel Is Nothing Then
                'If not found then Create new record,
                SLAViewModel = New SLAViewModel(Me, True, Model, Nothing, False)
            Else
                'Otherwise UpdateModel
                SLAViewModel.ItemModel = Model
            End If

            Await SLAViewModel.InitialiseDataloadAsync()
            'Sort out any Linked Tables (Interactions)
            Await SLAViewModel.GetLinkedTablesAsync()
        Next
    End Function

    ''' <summary>
    ''' Procedure used to Update all records in the List.
    ''' </summary>
    ''' <param name="ObjectStateAction"></param>
    ''' <remarks></remarks>
    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.Commit_Modifications) As Task(Of ServerReplyContext)
        ' Saves in a fixed order: pre-process hooks for all items, pre-update hooks for pending
        ' items, the server update, lookup refresh, sync lists, post-update hooks, post-process
        ' hooks for all items, then accepting changes. Any failure returns at once, and steps
        ' already done are not undone.
        Dim ServerReply As New ServerReplyContext
        'Prepare Proxy (Default to Client Master)
        Dim DataProxy As SLAProxy = New SLAProxy(UseMaster, False)
        'INSERT/UPDATE
        Dim SLAModelsToSync As New List(Of SLAModel)
        'DELETES
        Dim SLAIDListToSync As New List(Of Guid)

        '### Call Pre-Processing UserCode First - All Items in List
        'Linq Enumerator (Process ALL Items to ensure sychronisation of update behaviour)
        For Each SLAViewModel In VmList
            ServerReply = Await SLAViewModel.BeforeUpdateProcessUserCodeAsync
            If Not ServerReply.Success Then
                Return ServerReply
            End If
        Next

        '### Call Pre-Processing UserCode Second - Modified or ADded Items in List Only
        For Each SLAViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            ServerReply = Await SLAViewModel.BeforeUpdateUserCodeAsync
            If Not ServerReply.Success Then
                Return ServerReply
            End If
        Next

        ' Only items whose model needs an update for the chosen ObjectStateAction are sent. When
        ' there are none, everything through the post-update hooks is skipped, but the final hooks
        ' and the accept loop still run.
        Dim Models = VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(SLAViewModel) SLAViewModel.ItemModel).ToList
        If Models.Count > 0 Then
            'Update Server and set both ItemModel and LastKnownItemModel properties if Successful
            ServerReply = Await DataProxy.UpdateSLAModelListAsync(Models)
            If Not ServerReply.Success Then
                'Non Fatal Warning Type Error
                Return ServerReply
            End If

            'OK So Now lets align the Lookups Table
            If ServerReply.Success Then
                Dim LKServerReply As ServerLKModelReplyContext(Of LKSLAModel)
                'Call Lookup Table Update as a Priority for consistency.
                For Each SLAViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    ' Each added or modified item re-reads its lookup row after the update, so the
                    ' grid shows the server's values. A failed lookup read is skipped without
                    ' stopping the save.
                    LKServerReply = Await DataProxy.SLALookupItemAsync(SLAViewModel.SLA)
                    If LKServerReply.Success Then
                        If SLAViewModel.LKSLAViewModel IsNot Nothing AndAlso LKServerReply.Model IsNot Nothing Then
                            SLAViewModel.LKSLAViewModel.LKSLAModel = LKServerReply.Model
                        End If
                    End If
                Next
            Else
                Return ServerReply
            End If

            'Linq Enumerator - Items requiring an Update
            For Each SLAViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                With SLAViewModel
                    ' Only items whose lookup view model has ModifyProperties set are queued.
                    ' Added or modified items are copied field by field into a fresh SLAModel, and
                    ' deleted items send only their SLA ID.
                    If SLAViewModel.LKSLAViewModel IsNot Nothing AndAlso SLAViewModel.LKSLAViewModel.ModifyProperties = True Then
                        If .ItemModel.IsAddedOrModified Then
                            'Tell the Server to (Re)Insert the record (don't override with CommitState 'D')
                            Dim SLAModel As New SLAModel
                            'AutoGenerated Copy Properties
                            SLAModel.SLA = SLAViewModel.SLA
                            SLAModel.ContactID = SLAViewModel.ContactID
                            SLAModel.AcademicYear = SLAViewModel.AcademicYear
                            SLAModel.AgreementDate = SLAViewModel.AgreementDate
                            SLAModel.AgreementSigned = SLAViewModel.AgreementSigned
                            SLAModel.SignedBy = SLAViewModel.SignedBy
                            SLAModel.PONumber = SLAViewModel.PONumber
                            SLAModel.Status = SLAViewModel.Status
                            SLAModel.LastEmailNotification = SLAViewModel.LastEmailNotification
                            SLAModel.Archive = SLAViewModel.Archive

                            SLAModelsToSync.Add(SLAModel)
                        ElseIf .ItemModelBase.IsDeleted Then
                            'Server is deleting 
                            SLAIDListToSync.Add(SLAViewModel.SLA)
                        End If
                    End If

                End With

            Next

            If SLAModelsToSync.Count > 0 Then
                ' Inserts and updates are synced before deletes. A failure in either sync returns
                ' immediately and skips the post-update hooks.
                ServerReply = Await DataProxy.UpdateSLAListToSyncAsync(True, SLAModelsToSync)
                If Not ServerReply.Success Then
                    'Non Fatal Warning Type Error
                    Return ServerReply
                End If
            End If

            If SLAIDListToSync.Count > 0 Then
                ServerReply = Await DataProxy.DeleteSLAListToSyncAsync(True, SLAIDListToSync)
                If Not ServerReply.Success Then
                    'Non Fatal Warning Type Error
                    Return ServerReply
                End If
            End If

            '### Call Post-Processing UserCode - Modified, Added or Deleted Items in List Only
            For Each SLAViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                ' The post-update hooks run only for items that were added, modified or deleted in
                ' this save.
                ServerReply = Await SLAViewModel.AfterUpdateUserCodeAsync
                If Not ServerReply.Success Then
                    Return ServerReply
                End If
            Next
            'Raise the property and column
            If Me.RootViewModel IsNot Nothing Then Me.RootViewModel.UpdateProgress += 1
        End If


        '### Call Post-processing UserCode Last
        '   This code is executed irrespective of update code to account for any double processed fields across the whole collection of view models
        For Each ViewModel In VmList
            ' Runs for every item, whether or not anything was saved. A failing item has Modified
            ' cleared before the reply is returned, and later items are not processed.
            ServerReply = Await ViewModel.AfterUpdateProcessUserCodeAsync
            If Not ServerReply.Success Then
                'Non Fatal Warning Type Error
                ViewModel.Modified = False
                Return ServerReply
            End If
        Next

        ' ToList takes a snapshot so that removing items inside the loop does not disturb the
        ' enumeration. Items whose state is still Delete after AcceptAllChanges are removed from
        ' the list.
        For Each ViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            ViewModel.ItemModel.AcceptAllChanges()
            If ViewModel.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Delete Then
                VmList.Remove(ViewModel)
            End If
        Next

        ' Returns the reply from the last step that ran, which is a fresh successful reply only
        ' when the list is empty.
        Return ServerReply
    End Function

#End Region

End Class
