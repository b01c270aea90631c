Imports System.Collections.ObjectModel
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core

''' <summary>
''' Holds the group members shown for a record card, the lookup lists they bind to, and the
''' saving of their changes. When IsDependancyViewModel is True, the lookups belong to
''' ParentViewModel.
''' </summary>
Public Class GroupMemberViewModelCollection
    Inherits PupilActivityViewModelCollection

#Region "Public Enumerations"

    ''' <summary>
    ''' Lists loaded on demand through LoadListLookups rather than by LoadLookups.
    ''' </summary>
    Public Enum VMGroupMemberListLookupEnum
        ContactTag
    End Enum

#End Region

#Region "Private Variables"

    Private m_GroupLK As List(Of LKGroupViewModel)
    Private m_SubjectLK As List(Of LKSubjectViewModel)
    Private m_LeaveReasonLK As List(Of LKLeaveReasonViewModel)
    Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)
    Private m_ContactTagLK As List(Of LKContactTagViewModel)

#End Region

#Region "Public New"

    'Create the collection for design mode
    Public Sub New()
        ' Leaves the parent view models unset, so members that read ParentRecordCardViewModel,
        ' such as ParentViewIsGroup, throw a NullReferenceException on this instance.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' ParentViewModel falls back to the record card. IsDependancyViewModel defaults to True,
    ''' in which case the lookup properties are read from ParentViewModel and LoadLookups
    ''' fetches nothing.
    ''' </summary>
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel,
                   ByVal ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ParentViewModel As ICommonViewModel = Nothing,
                   Optional IsDependancyViewModel As Boolean = True)
        'by default when in live mode will be empty
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        MyBase.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel

    End Sub

#End Region

#Region "Private Methods"

    Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of GroupMemberModel))
        'Group members loaded

        'If the load was successful then load the group members
        If ServerReply.Success = True Then

            'clear the loaded list
            MyBase.vmList.Clear()

            'loop through the data returned from the proxy and create the group member ViewModels
            For Each GroupMember In ServerReply.ModelList
                ' Nothing is added to vmList in this loop itself; the view model only receives
                ' this collection as its owner.
                Dim GroupMemberViewModel = New GroupMemberViewModel(Me, True, GroupMember, Nothing)
            Next

            'update the view
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")

        End If

        'if there is at least one item in the list, set the selected item to the first item
        If vmList.Count > 0 Then
            ' Also runs after a failed reply, reselecting in whatever list was already there.
            SetSelected(-1, True)
        End If

    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' vmList is replaced by a new collection rather than cleared. Views bound to the old
    ''' instance only move to the new one once the vmList change below is raised, which happens
    ''' after the selection is set.
    ''' </summary>
    Public Sub LoadDependantList(ByVal ItemList As List(Of GroupMemberModel))

        'clear the loaded list
        MyBase.vmList = New ObservableCollection(Of IPupilActivityViewModel)

        'loop through the data returned from the proxy and create the group member ViewModels
        For Each GroupMember In ItemList
            Dim GroupMemberViewModel = New GroupMemberViewModel(Me, True, GroupMember, Nothing)
        Next

        'update the list to highlight the first item
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If

        'update the view
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' ID must match an item in vmList. Otherwise FirstOrDefault yields Nothing and the
        ' call inside With throws a NullReferenceException.
        With vmList.Where(Function(List) List.ID = ID).FirstOrDefault
            .RaisePropertyChanged("")
        End With
    End Sub

    ''' <summary>
    ''' Adds at most one stage per call, however many members changed: three modified members
    ''' still add 1. Does nothing without a record card.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If ParentRecordCardViewModel Is Nothing = False Then
            If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted = True).Count <> 0 Then
                ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If
    End Sub

#End Region

#Region "Supporting Lists"

    Public Property GroupLK As List(Of LKGroupViewModel)
        Get
            ' In dependency mode every lookup is read by property name from ParentViewModel,
            ' so the parent must expose a property of this name and type. The setter still
            ' writes the private field, which this getter does not read in that mode.
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKGroupViewModel))("GroupLK")
            Else
                Return m_GroupLK
            End If
        End Get

        Set(value As List(Of LKGroupViewModel))
            m_GroupLK = value
        End Set

    End Property
    Public ReadOnly Property AvailableGroupLK As List(Of LKGroupViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKGroupViewModel))("AvailableGroupLK")
            Else
                ' Builds a new list of non-archived entries on each read. GroupLK must not be
                ' Nothing here, which holds once LoadLookups has run outside dependency mode.
                Return GroupLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get

    End Property
    Public Property SubjectLK As List(Of LKSubjectViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("SubjectLK")
            Else
                Return m_SubjectLK
            End If
        End Get

        Set(value As List(Of LKSubjectViewModel))
            m_SubjectLK = value
        End Set

    End Property
    Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("AvailableSubjectLK")
            Else
                Return SubjectLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get

    End Property
    Public Property LeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKLeaveReasonViewModel))("LeaveReasonLK")
            Else
                Return m_LeaveReasonLK
            End If
        End Get

        Set(value As List(Of LKLeaveReasonViewModel))
            m_LeaveReasonLK = value
        End Set

    End Property
    Public ReadOnly Property AvailableLeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKLeaveReasonViewModel))("AvailableLeaveReasonLK")
            Else
                Return LeaveReasonLK.Where(Function(x) x.Archive = False).ToList

            End If
        End Get

    End Property
    Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))("TortenixFormLK")
            Else
                Return m_TortenixFormLK
            End If
        End Get

        Set(value As List(Of LKTortenixFormViewModel))
            m_TortenixFormLK = value
        End Set

    End Property
    Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))("AvailableTortenixFormLK")
            Else
                Return TortenixFormLK.Where(Function(x) x.Archive = False).ToList

            End If
        End Get

    End Property
    Public Property ContactTagLK As List(Of LKContactTagViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKContactTagViewModel))("ContactTagLK")
            Else
                Return m_ContactTagLK
            End If
        End Get

        Set(value As List(Of LKContactTagViewModel))
            m_ContactTagLK = value
        End Set

    End Property
    Public ReadOnly Property AvailableContactTagLK As List(Of LKContactTagViewModel)
        Get
            ' Unlike the other Available lists, this one never asks the parent for its
            ' Available list. It filters ContactTagLK, and gives Nothing while that is not
            ' loaded.
            If ContactTagLK Is Nothing = False Then
                Return ContactTagLK.Where(Function(x) x.Archive = False).ToList
            Else
                Return Nothing
            End If
        End Get

    End Property


#End Region

#Region "Properties"

    ''' <summary>
    ''' Holds one design-mode member and has no parent view models.
    ''' </summary>
    Public Shared ReadOnly Property GroupMemberViewModelCollection_DesignMode As GroupMemberViewModelCollection
        Get
            'create a collection for design mode
            Dim DesignGroupMemberViewModelCollection = New GroupMemberViewModelCollection
            'add a design mode group member
            DesignGroupMemberViewModelCollection.vmList.Add(GroupMemberViewModel.GroupMemberViewModel_DesignMode)

            'return the collection
            Return DesignGroupMemberViewModelCollection

        End Get
    End Property
    ''' <summary>
    ''' This is an exact type match, so a type derived from GroupViewModel gives False.
    ''' ParentRecordCardViewModel must be set, which the design-mode constructor does not do.
    ''' </summary>
    Public ReadOnly Property ParentViewIsGroup As Boolean
        Get
            Return ParentRecordCardViewModel.GetType Is GetType(GroupViewModel)
        End Get
    End Property
    Public ReadOnly Property CurrentGroupMemberViewModel As GroupMemberViewModel
        Get
            ' This is an implicit narrowing conversion, so a current item of another
            ' IPupilActivityViewModel type throws an InvalidCastException.
            Return CurrentListViewModel
        End Get
    End Property
    Public ReadOnly Property AddGroupMemberViewModel As GroupMemberViewModel
        Get
            ' Uses the same conversion; the AddPupil command sets the underlying view model.
            Return AddPupilActivityViewModel
        End Get
    End Property

#End Region

#Region "Public Overrides Methods"

    ''' <summary>
    ''' Deleted members are hidden, not removed, because UpdateListAsync still needs them in
    ''' vmList to send the deletions.
    ''' </summary>
    Public Overrides Function GetFilteredList() As IEnumerable(Of IPupilActivityViewModel)

        If FilterOn = True Then
            ' With FilterOn, the statuses "C" and "W" are hidden as well. The typed lambda
            ' converts each item to GroupMemberViewModel, so vmList must hold only that type.
            Return vmList.Where(Function(x As GroupMemberViewModel) x.ObjectState <> ObjectStateEnum.Deleted AndAlso
                                                                    x.Status <> "C" And
                                                                    x.Status <> "W")
        Else
            Return vmList.Where(Function(x) x.ObjectState <> ObjectStateEnum.Deleted)
        End If

    End Function

    ''' <summary>
    ''' The toolbar is refreshed only when an item is current. ParentRecordCardViewModel must
    ''' then be set, as it is not tested here.
    ''' </summary>
    Public Overrides Sub ViewModeChanged()

        'update the edit view modes
        If CurrentListViewModel IsNot Nothing Then

            CurrentListViewModel.ViewMode = ViewMode

            If CurrentListViewModel.DLInvoiceViewModelCollection IsNot Nothing Then
                CurrentListViewModel.DLInvoiceViewModelCollection.ViewMode = ViewMode
            End If

            'refresh the toolbar
            ParentRecordCardViewModel.RefreshToolBar()
        End If


    End Sub

    Public Overrides Sub CurrentListViewModelChanged()
        'update the edit view modes
        If CurrentListViewModel IsNot Nothing Then
            'the edit item has changed update the edit view mode
            CurrentListViewModel.ViewMode = ViewMode

            ' None becomes Summary when an item is selected; any other mode is kept.
            If PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.None Then
                PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.Summary
            End If

            ' The tab resets to the first one only when the member has an invoice collection.
            If CurrentListViewModel.DLInvoiceViewModelCollection IsNot Nothing Then
                'update the invoice view mode
                CurrentListViewModel.DLInvoiceViewModelCollection.ViewMode = ViewMode
                'select the summary tab
                CurrentListViewModel.SelectedTabIndex = 0
            End If
            If ParentRecordCardViewModel IsNot Nothing Then
                'refresh the toolbar
                ParentRecordCardViewModel.RefreshToolBar()
            End If

        End If
    End Sub

#End Region

#Region "Init"

    ''' <summary>
    ''' The base set-up runs first; the contact lookup below replaces any earlier
    ''' LKContactViewModelCollection.
    ''' </summary>
    Public Overrides Sub InitialiseViewModel()

        MyBase.InitialiseViewModel()

        'add a new contact lookup collection
        LKContactViewModelCollection = New LKContactViewModelCollection With {
                    .ShowAdditionalFilterArea = False,
                    .FilterByType = True,
                    .IncludePupils = True,
                    .SelectedAction =
                        Sub(LKContactViewModel As LKContactViewModel)
                            'When the user selects a contact from the lookup, load the items into the editable view model
                            AddGroupMemberViewModel.PupilID = LKContactViewModel.ID
                            AddGroupMemberViewModel.AddedPupilDisplayName = LKContactViewModel.DisplayName
                            'force a refresh of the combo box to show the title
                            AddGroupMemberViewModel.RaisePropertyChanged("PupilID_FirstName")
                            ' Not awaited. The payers load in the background, RefreshToolBar
                            ' below runs before they arrive, and any exception from the task
                            ' is not observed here.
                            Task.Run(Async Function()
                                         'load the potential payers list for the group member
                                         Dim ServerReply = Await AddGroupMemberViewModel.LoadPotentialPayersAsync
                                     End Function)
                            RefreshToolBar()
                        End Sub}

    End Sub

#End Region

#Region "Common Load Item Methods"

    ''' <summary>
    ''' Replaces vmList with the single member only when the reply succeeds and carries a model.
    ''' Otherwise the list is left as it was, and the reply is still returned.
    ''' </summary>
    Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
        'this function will get the values from the database and load/update the item into the collection

        'create a return context
        Dim ReturnContext As ServerReplyContext

        'get the values from the DAL
        Dim GroupMemberProxy = New DataProxy.GroupMemberProxy()
        Dim ServerReply = Await GroupMemberProxy.GetGroupMemberAsync(ID, False)

        ReturnContext = ServerReply

        'if the load was successful then load the GroupMember
        If ServerReply.Success = True Then
            'get the existing GroupMember from the list/update the data
            If ServerReply.Model IsNot Nothing Then

                vmList.Clear()

                Dim item = New GroupMemberViewModel(Me, True, ServerReply.Model, Nothing)

                'load the group member lookups if required
                If IsDependancyViewModel = False Then
                    ' LoadLookups always returns True, so this flag ends True even when a
                    ' lookup reply failed. The lookups are awaited before the selection and
                    ' list change below are raised.
                    LookupsLoaded = Await LoadLookups()
                End If

                'update the view
                SetSelected(-1, True)
                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")

            End If
        End If

        'return the reply
        Return ReturnContext

    End Function

#End Region

#Region "Specific Load Item Methods"

    ''' <summary>
    ''' Every GetItemsBy function follows this pattern. The proxy reply is returned whatever its
    ''' outcome, LoadList leaves vmList untouched on failure, and the lookups are still loaded
    ''' afterwards.
    ''' </summary>
    Public Async Function GetItemsByAuditionApplicant(ByVal AuditionApplicant As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        'this function will get a list from the DAL and load the list into the collection

        'create a return context
        Dim ReturnContext As ServerModelListReplyContext(Of GroupMemberModel)

        'get the values from the DAL
        Dim GroupMemberProxy = New DataProxy.GroupMemberProxy()
        Dim ServerReply = Await GroupMemberProxy.GetGroupMemberByAuditionApplicantAsync(AuditionApplicant, False)

        ReturnContext = ServerReply

        'if the load was successful then load the GroupMember
        LoadList(ServerReply)

        'load the lookups if required
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If

        'return the reply
        Return ReturnContext

    End Function
    Public Async Function GetItemsByGroupID(ByVal GroupID As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        'this function will get a list from the DAL and load the list into the collection

        'create a return context
        Dim ReturnContext As ServerModelListReplyContext(Of GroupMemberModel)

        'get the values from the DAL
        Dim GroupMemberProxy = New DataProxy.GroupMemberProxy()
        Dim ServerReply = Await GroupMemberProxy.GetGroupMemberByGroupIDAsync(GroupID, False)

        ReturnContext = ServerReply

        'if the load was successful then load the GroupMember
        LoadList(ServerReply)

        'load the lookups if required
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If

        'return the reply
        Return ReturnContext

    End Function
    Public Async Function GetItemsByLeaveReason(ByVal LeaveReason As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        'this function will get a list from the DAL and load the list into the collection

        'create a return context
        Dim ReturnContext As ServerModelListReplyContext(Of GroupMemberModel)

        'get the values from the DAL
        Dim GroupMemberProxy = New DataProxy.GroupMemberProxy()
        Dim ServerReply = Await GroupMemberProxy.GetGroupMemberByLeaveReasonAsync(LeaveReason, False)

        ReturnContext = ServerReply

        'if the load was successful then load the GroupMember
        LoadList(ServerReply)

        'load the lookups if required
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If

        'return the reply
        Return ReturnContext

    End Function
    Public Async Function GetItemsByAdditionalInformationForm(ByVal AdditionalInformationForm As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        'this function will get a list from the DAL and load the list into the collection

        'create a return context
        Dim ReturnContext As ServerModelListReplyContext(Of GroupMemberModel)

        'get the values from the DAL
        Dim GroupMemberProxy = New DataProxy.GroupMemberProxy()
        Dim ServerReply = Await GroupMemberProxy.GetGroupMemberByAdditionalInformationFormAsync(AdditionalInformationForm, False)

        ReturnContext = ServerReply

        'if the load was successful then load the GroupMember
        LoadList(ServerReply)

        'load the lookups if required
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If

        'return the reply
        Return ReturnContext

    End Function
    Public Async Function GetItemsByPupilID(ByVal PupilID As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        'this function will get a list from the DAL and load the list into the collection

        'create a return context
        Dim ReturnContext As ServerModelListReplyContext(Of GroupMemberModel)

        'get the values from the DAL
        Dim GroupMemberProxy = New DataProxy.GroupMemberProxy()
        Dim ServerReply = Await GroupMemberProxy.GetGroupMemberByPupilIDAsync(PupilID, False)

        ReturnContext = ServerReply

        'if the load was successful then load the GroupMember
        LoadList(ServerReply)

        'load the lookups if required
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If

        'return the reply
        Return ReturnContext

    End Function
    Public Async Function GetItemsBySubject(ByVal Subject As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        'this function will get a list from the DAL and load the list into the collection

        'create a return context
        Dim ReturnContext As ServerModelListReplyContext(Of GroupMemberModel)

        'get the values from the DAL
        Dim GroupMemberProxy = New DataProxy.GroupMemberProxy()
        Dim ServerReply = Await GroupMemberProxy.GetGroupMemberBySubjectAsync(Subject, False)

        ReturnContext = ServerReply

        'if the load was successful then load the GroupMember
        LoadList(ServerReply)

        'load the lookups if required
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If

        'return the reply
        Return ReturnContext

    End Function
    Public Async Function GetItemsByBooker(ByVal Booker As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        'this function will get a list from the DAL and load the list into the collection

        'create a return context
        Dim ReturnContext As ServerModelListReplyContext(Of GroupMemberModel)

        'get the values from the DAL
        Dim GroupMemberProxy = New DataProxy.GroupMemberProxy()
        Dim ServerReply = Await GroupMemberProxy.GetGroupMemberByBookerAsync(Booker, False)

        ReturnContext = ServerReply

        'if the load was successful then load the GroupMember
        LoadList(ServerReply)

        'load the lookups if required
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If

        'return the reply
        Return ReturnContext

    End Function
    Public Async Function GetItemsByDebtor(ByVal Debtor As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        'this function will get a list from the DAL and load the list into the collection

        'create a return context
        Dim ReturnContext As ServerModelListReplyContext(Of GroupMemberModel)

        'get the values from the DAL
        Dim GroupMemberProxy = New DataProxy.GroupMemberProxy()
        Dim ServerReply = Await GroupMemberProxy.GetGroupMemberByDebtorAsync(Debtor, False)

        ReturnContext = ServerReply

        'if the load was successful then load the GroupMember
        LoadList(ServerReply)

        'load the lookups if required
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If

        'return the reply
        Return ReturnContext

    End Function
    Public Async Function GetItemsByInvoiceTransID(ByVal InvoiceTransID As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        'this function will get a list from the DAL and load the list into the collection

        'create a return context
        Dim ReturnContext As ServerModelListReplyContext(Of GroupMemberModel)

        'get the values from the DAL
        Dim GroupMemberProxy = New DataProxy.GroupMemberProxy()
        Dim ServerReply = Await GroupMemberProxy.GetGroupMemberByInvoiceTransIDAsync(InvoiceTransID, False)

        ReturnContext = ServerReply

        'if the load was successful then load the GroupMember
        LoadList(ServerReply)

        'load the lookups if required
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If

        'return the reply
        Return ReturnContext

    End Function

#End Region

#Region "Update ItemLists"

    ''' <summary>
    ''' Saves in a fixed order: sync update, sync delete, full model update, then a lookup
    ''' refresh. A failed stage returns its reply at once, and stages already sent are not
    ''' undone here.
    ''' </summary>
    Public Overrides Async Function UpdateListAsync() As Task(Of ServerReplyContext)

        ' With no changed items, this freshly created context is returned as it is.
        Dim ReturnContext As New ServerReplyContext

        'create the proxy
        Dim GroupMemberProxy = New GroupMemberProxy()

        'Store any broadcast guids
        Dim groupmemberarray As New List(Of syncGroupMemberModel)

        'Loop through all new/modified items and add to update collection if they have modifieable Properties
        Dim DeletedItems As New List(Of Guid)
        ' Deleted members are still in vmList, since GetFilteredList only hides them, which is
        ' why this loop and the one below can send them. A member whose LKGroupMemberViewModel
        ' has ModifyProperties set goes to the sync update even when it is deleted, because
        ' the ElseIf is only reached otherwise. Example: A modified with ModifyProperties, B
        ' deleted without it, and C modified without it give a sync list of A, a delete list
        ' of B, and a full update of A, B and C.
        For Each GroupMember As GroupMemberViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted = True)
            'If the member has modifiable properties
            If GroupMember.LKGroupMemberViewModel IsNot Nothing AndAlso GroupMember.LKGroupMemberViewModel.ModifyProperties = True Then
                Dim syncGroupMember As New syncGroupMemberModel
                With syncGroupMember
                    .GroupMemberID = GroupMember.GroupMemberID
                    .GroupID = GroupMember.GroupID
                    .PupilID = GroupMember.PupilID
                    .Status = GroupMember.Status
                    .StartDate = GroupMember.StartDate
                    .FinishDate = GroupMember.FinishDate
                    .Subject = GroupMember.Subject
                    .Part = GroupMember.Part
                    .MemberNo = GroupMember.MemberNo
                    .Notes = GroupMember.Notes
                    .Booker = GroupMember.Booker
                    .LeaveReason = GroupMember.LeaveReason
                    .ApplicationDateTime = GroupMember.ApplicationDateTime
                    .ApplicationRef = GroupMember.ApplicationRef
                    .AdditionalInformationXML = GroupMember.AdditionalInformationXML
                    .AdditionalInformationForm = GroupMember.AdditionalInformationForm
                    .AuditionApplicant = GroupMember.AuditionApplicant
                    .Tags = GroupMember.Tags
                    .Debtor = GroupMember.Debtor
                    .InvoiceTransID = GroupMember.InvoiceTransID
                End With
                groupmemberarray.Add(syncGroupMember)
                'If deleted, add to the deleted items
            ElseIf GroupMember.ItemModelBase.IsDeleted Then
                DeletedItems.Add(GroupMember.GroupMemberID)
            End If
        Next

        'update the synced group members in the database
        If groupmemberarray.Count > 0 Then
            ' Only the first failing reply is returned; the delete and the full update are
            ' skipped after it.
            Dim ServerReply = Await GroupMemberProxy.UpdateGroupMemberListToSyncAsync(True, groupmemberarray, False)
            ReturnContext = ServerReply
            If ReturnContext.Success = False Then
                Return ReturnContext
            End If
        End If

        'Update DeletedItems
        If DeletedItems.Count > 0 Then
            ReturnContext = Await GroupMemberProxy.DeleteGroupMemberListToSyncAsync(True, DeletedItems, False)
            If ReturnContext.Success = False Then
                Return ReturnContext
            End If
        End If

        'Loop through all new/modified items and add to update collection
        Dim GroupMemberModels = (From GroupMemberViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted = True)
                                 Select CType(GroupMemberViewModel.ItemModelBase, GroupMemberModel)).ToList

        'update the item in the database
        If GroupMemberModels.Count > 0 Then
            ReturnContext = Await GroupMemberProxy.UpdateGroupMemberListAsync(GroupMemberModels, False)
            If ReturnContext.Success = True Then

                'Load the LK's
                For Each GroupMember As GroupMemberViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified = True)
                    ' This refresh runs only after the full update succeeds. Each member is
                    ' looked up on its own, and a failed lookup is skipped without changing
                    ' ReturnContext.
                    Dim ClassLookupReply = Await GroupMemberProxy.GroupMemberLookupItemAsync(GroupMember.GroupMemberID, False)
                    'update the item
                    If ClassLookupReply.Success = True AndAlso GroupMember.LKGroupMemberViewModel IsNot Nothing Then
                        GroupMember.LKGroupMemberViewModel.LKGroupMemberModel = ClassLookupReply.Model
                    End If
                Next

            End If

            'update the progress bar
            If ParentRecordCardViewModel IsNot Nothing Then
                ' Counts one progress step per call that had changed models, whether or not
                ' the update succeeded.
                ParentRecordCardViewModel.UpdateProgress += 1
            End If
        End If

        'return the context
        Return ReturnContext

    End Function

    ''' <summary>
    ''' Saves in order: finance manager, current invoice, contact activities, then the members.
    ''' The first failure returns its reply and the later steps are skipped.
    ''' CurrentListViewModel must not be Nothing, because the invoice check reads it without a
    ''' test.
    ''' </summary>
    Public Async Function UpdateMembersAsync() As Task(Of ServerReplyContext)

        Dim ReturnContext As New ServerReplyContext

        'update the finance manager
        If FinanceManager IsNot Nothing Then
            ReturnContext = Await FinanceManager.UpdateAsync()
            If ReturnContext.Success = False Then
                Return ReturnContext
            End If
        End If

        'update the invoice if it has been modified
        ' With no member chosen (a new group) there is no invoice to save.
        If CurrentListViewModel?.DLInvoiceViewModelCollection IsNot Nothing AndAlso CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel.ItemModel IsNot Nothing Then
            If CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel.ItemModel.IsModified Then
                ReturnContext = Await CurrentListViewModel.DLInvoiceViewModelCollection.UpdateListAsync()
                If ReturnContext.Success = False Then
                    Return ReturnContext
                End If
            End If
        End If

        'update the contact activities
        If ContactActivityViewModelCollection IsNot Nothing Then
            ReturnContext = Await ContactActivityViewModelCollection.UpdateListAsync()
            If ReturnContext.Success = False Then
                Return ReturnContext
            End If
            ' Cleared and dropped only after a successful save, so a failed save keeps the
            ' pending activities for another attempt.
            ContactActivityViewModelCollection.ClearCollection()
            ContactActivityViewModelCollection = Nothing
        End If

        'update the group members
        ReturnContext = Await UpdateListAsync()

        Return ReturnContext

    End Function

#End Region

#Region "Public Override Sub LookupsAsync"

    ''' <summary>
    ''' LookupsLoaded is set before the first Await. A second call made while this one is still
    ''' waiting therefore returns True before the lists are filled. A failed lookup leaves an
    ''' empty list, and because the flag stays set it is not retried. In dependency mode nothing
    ''' is loaded, but the flag is still set.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        'only load the lookups once
        If LookupsLoaded = True Then
            Return True
        End If

        'set the lookups to loaded
        LookupsLoaded = True

        'Load the LookupLists
        If IsDependancyViewModel = False Then

            'Create the proxy
            Dim GroupProxy = New GroupProxy()

            'Load the item lookup
            Dim GroupLookupReply = Await GroupProxy.GroupLookupAsync("", False)
            Dim GroupList = New List(Of LKGroupViewModel)
            If GroupLookupReply.Success = True Then

                For Each group In GroupLookupReply.ModelList

                    Dim Groupvm As New LKGroupViewModel
                    Groupvm.LKGroupModel = group
                    GroupList.Add(Groupvm)

                Next
                GroupLK = GroupList

            Else
                ' An empty list rather than Nothing keeps AvailableGroupLK readable after a
                ' failed lookup.
                GroupLK = New List(Of LKGroupViewModel)
            End If

            'tell the UI to bind to the new lookups
            RaisePropertyChanged("AvailableGroupLK")
            RaisePropertyChanged("Group_DisplayName")
            RaisePropertyChanged("GroupID_DisplayName")

            'Create the proxy
            Dim SubjectProxy = New SubjectProxy()

            'Load the item lookup
            Dim SubjectLookupReply = Await SubjectProxy.SubjectLookupAsync("", False)
            Dim SubjectList = New List(Of LKSubjectViewModel)
            If SubjectLookupReply.Success = True Then

                For Each Subject In SubjectLookupReply.ModelList

                    Dim Subjectvm As New LKSubjectViewModel
                    Subjectvm.LKSubjectModel = Subject
                    SubjectList.Add(Subjectvm)

                Next
                SubjectLK = SubjectList
            Else
                SubjectLK = New List(Of LKSubjectViewModel)

            End If

            'tell the UI to bind to the new lookups
            RaisePropertyChanged("AvailableSubjectLK")
            RaisePropertyChanged("Subject_DisplayName")
            RaisePropertyChanged("Subject_DisplayName")

            'Create the proxy
            Dim LeaveReasonProxy = New LeaveReasonProxy()

            'Load the item lookup
            Dim LeaveReasonLookupReply = Await LeaveReasonProxy.LeaveReasonLookupAsync("", False)
            Dim LeaveReasonList = New List(Of LKLeaveReasonViewModel)
            If LeaveReasonLookupReply.Success = True Then

                For Each LeaveReason In LeaveReasonLookupReply.ModelList

                    Dim LeaveReasonvm As New LKLeaveReasonViewModel
                    LeaveReasonvm.LKLeaveReasonModel = LeaveReason
                    LeaveReasonList.Add(LeaveReasonvm)

                Next
                LeaveReasonLK = LeaveReasonList

            Else
                LeaveReasonLK = New List(Of LKLeaveReasonViewModel)
            End If

            'tell the UI to bind to the new lookups
            RaisePropertyChanged("AvailableLeaveReasonLK")
            RaisePropertyChanged("LeaveReason_DisplayName")
            RaisePropertyChanged("LeaveReason_DisplayName")

            'Create the proxy
            Dim TortenixFormProxy = New TortenixFormProxy()

            'Load the item lookup
            Dim TortenixFormLookupReply = Await TortenixFormProxy.TortenixFormLookupAsync("", False)
            Dim TortenixFormList = New List(Of LKTortenixFormViewModel)
            If TortenixFormLookupReply.Success = True Then

                For Each TortenixForm In TortenixFormLookupReply.ModelList

                    Dim TortenixFormvm As New LKTortenixFormViewModel
                    TortenixFormvm.LKTortenixFormModel = TortenixForm
                    TortenixFormList.Add(TortenixFormvm)

                Next
                TortenixFormLK = TortenixFormList

            Else
                TortenixFormLK = New List(Of LKTortenixFormViewModel)
            End If

            'tell the UI to bind to the new lookups
            RaisePropertyChanged("AvailableTortenixFormLK")
            RaisePropertyChanged("TortenixForm_DisplayName")
            RaisePropertyChanged("AdditionalInformationForm_DisplayName")

        End If

        Return True

    End Function

    ''' <summary>
    ''' Loads contact tags only while ContactTagLK is Nothing. A failed reply shows an error and
    ''' leaves it Nothing, so a later call tries again.
    ''' </summary>
    Public Async Function LoadListLookups(ListLookup As VMGroupMemberListLookupEnum) As Task

        'select the lookups to load
        Select Case ListLookup

            Case VMGroupMemberListLookupEnum.ContactTag
                'ContactTag
                If ContactTagLK Is Nothing = True Then
                    'Create the proxy
                    Dim ContactTagProxy = New ContactTagProxy()
                    Dim ContactTagLookupReply = Await ContactTagProxy.ContactTagLookupAsync("", False)
                    If ContactTagLookupReply.Success = False Then

                        DisplayErrorMessage("Error Loading ContactTag Lookup", ContactTagLookupReply.ErrorContext.ToString)
                        Exit Function

                    End If

                    Dim ContactTagList = New List(Of LKContactTagViewModel)
                    For Each ContactTag In ContactTagLookupReply.ModelList
                        Dim ContactTagvm As New LKContactTagViewModel
                        ContactTagvm.LKContactTagModel = ContactTag
                        ContactTagList.Add(ContactTagvm)

                    Next
                    ContactTagLK = ContactTagList

                    RaisePropertyChanged("ContactTagLK")
                End If

        End Select
    End Function

#End Region

#Region "Activity Process Command"
    ''' <summary>
    ''' Returns True for every handled command, including a withdrawal whose preparation failed;
    ''' only the Case Else result comes from FinanceManager. FinanceManager must be attached
    ''' before Withdrawal or any finance command.
    ''' </summary>
    Public Async Function ProcessActivityCommandAsync(ByVal Param As String, ByVal LKServiceTypeModel As LKServiceTypeModel, GroupDsc As String) As Task(Of Boolean)
        'Processes the selected ItemAction

        Dim CommandParam = Param
        Select Case CommandParam


            Case "EditPupil"
                Await CurrentGroupMemberViewModel.LoadGroupMemberAsync()
                PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.EditPupil
                Return True

            Case "ViewPupil"
                'goto the summary view
                PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.Summary
                Return True

            Case "Withdrawal"
                'check there is at least one leave reason
                If AvailableLeaveReasonLK.Count = 0 Then
                    DisplayMessage("Withdrawal", "In order to Withdrawal a person you must first set up at least one Leave Reason")
                    Return True
                End If

                ' Billing is loaded first so that the billing item for the current member can
                ' be selected from it.
                Await CurrentGroupMemberViewModel.LoadLookupGroupMemberBillingAsync()

                'select the billing item bound to the current member
                CurrentGroupMemberViewModel.GroupMemberBillingViewModelCollection.CurrentListViewModel = CurrentGroupMemberViewModel.GroupMemberBillingViewModelCollection.vmList.Where(Function(x) x.GroupMemberID = CurrentListViewModel.ActivityEntryID).FirstOrDefault
                'get the required input to withdraw the person
                Dim ServerReply = Await FinanceManager.PrepareForFinancialTransaction(CurrentListViewModel)

                ' The withdrawal view is shown only when the finance preparation succeeds;
                ' otherwise the command still counts as handled.
                If ServerReply.Success Then
                    'show a post transaction view to process the withdrawal
                    Dim PostTransactionViewModel = New PostTransactionViewModel(ParentContainerViewModel, "Withdraw Member from Group", CurrentListViewModel.ActivityDsc, CurrentListViewModel.FirstName, CurrentListViewModel.LastName) With {
                        .LKServiceTypeModel = LKServiceTypeModel,
                        .AvailableLeaveReasonLK = AvailableLeaveReasonLK,
                        .PupilActivityViewModel = CurrentListViewModel,
                        .LeaveReasonLK = AvailableLeaveReasonLK(0)
                    }
                    'set the group member billing view
                    If CurrentGroupMemberViewModel.GroupMemberBillingViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso CurrentGroupMemberViewModel.GroupMemberBillingViewModelCollection.CurrentListViewModel.DLInvoiceViewModelCollection IsNot Nothing Then
                        PostTransactionViewModel.DLInvoiceViewModel = CurrentGroupMemberViewModel.GroupMemberBillingViewModelCollection.CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel
                    End If
                    ' A billing item whose GroupMemberID matches ActivityEntryID must have
                    ' been found above, or this read throws a NullReferenceException.
                    PostTransactionViewModel.SourceID = CurrentGroupMemberViewModel.GroupMemberBillingViewModelCollection.CurrentListViewModel.GroupMemberBilling
                    PostTransactionViewModel.SourceType = TortenixEnums.SourceTypeEnum.GroupMembership

                    Await FinanceManager.PrepareWithdrawalDelegateAsync(PostTransactionViewModel)
                End If

                Return True

            Case "AddPupil"
                'goto the edit view
                AddPupilActivityViewModel = New GroupMemberViewModel(Me, False, Nothing, Nothing) With {
                    .ItemModel = New GroupMemberModel,
                    .LKViewModel = New LKGroupMemberViewModel With {.LKGroupMemberModel = New LKGroupMemberModel}
                }

                'make sure the contact look up list is not filtered
                LKContactViewModelCollection.LKFilter = ""

                ' ParentRecordCardViewModel must be a GroupViewModel here, or CType throws an
                ' InvalidCastException.
                AddGroupMemberViewModel.GroupID = CType(ParentRecordCardViewModel, GroupViewModel).GroupID
                AddGroupMemberViewModel.SetUpNewMembership()
                PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.AddPupil
                Return True

            Case "SavePupil"
                'should be done through the normal save events
                'at present does nothing
                PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.Summary
                Return True

            Case Else
                'load the debtor name
                Dim debtor As String = ""
                ' Individuals are named from title, first and last name joined by spaces:
                ' "Dr", "A" and "B" give "Dr A B", and an empty title leaves a leading space.
                ' Other debtors use the contact name.
                If CurrentListViewModel.ActivityDebtor_Individual = True Then
                    debtor = CurrentListViewModel.ActivityDebtor_Title & " " & CurrentListViewModel.ActivityDebtor_FirstName & " " & CurrentListViewModel.ActivityDebtor_LastName
                Else
                    debtor = CurrentListViewModel.ActivityDebtor_ContactName
                End If
                ' Any command not matched above is passed to FinanceManager. The current
                ' member's billing item must be selected, because its invoice collection is
                ' read without a test.
                Return Await FinanceManager.ProcessCommand(Param, ParentRecordCardViewModel, CurrentListViewModel, CurrentGroupMemberViewModel.GroupMemberBillingViewModelCollection.CurrentListViewModel.DLInvoiceViewModelCollection, "Group", GroupDsc, debtor, CurrentListViewModel.ActivityDebtor_Email, LKServiceTypeModel)
        End Select

    End Function

#End Region

#Region "Activity Load Methods"

#Region "LoadMembersLookupByID"

    ''' <summary>
    ''' vmList is replaced before the reply is checked, so a failed lookup leaves an empty list.
    ''' On success it loads the member, the full leave reason list, and a group list holding
    ''' only this member's group. Any failure shows an error and returns that reply.
    ''' LeaveReasonLK and GroupLK are set directly, which their getters ignore in dependency
    ''' mode.
    ''' </summary>
    Public Async Function LoadMembersLookupByIDAsync(ByVal GroupMember As Guid, FinanceManager As FinanceManager) As Task(Of ServerReplyContext)
        'used to open a Group and payer filtered on the current activity

        '1  Pre-filter  - populate the viewmodel in the viewmodel
        '1a get the filter data
        'GroupID

        'pass this data down to the containerviewmodel so it can update the viewmodel
        '2a create the group view here to show the correct filter status

        '2b  Run filter - get the dataproxy and load the items in the viewmode
        '3 High light the pupil
        Dim ReturnContext As ServerReplyContext

        'attach the finance manager
        Me.FinanceManager = FinanceManager

        Dim GroupMemberProxy = New DataProxy.GroupMemberProxy
        Dim ServerGroupMemberReply = Await GroupMemberProxy.GroupMemberLookupItemAsync(GroupMember, False)

        'if the group member was retrieved then load the group and payer in the loop
        vmList = New ObservableCollection(Of IPupilActivityViewModel)
        If ServerGroupMemberReply.Success = True Then

            'get the original data from the database
            Dim GroupMemberModel = ServerGroupMemberReply.Model

            'create a new GroupMember View Model to hold the group member in
            Dim GroupMemberViewModel = New GroupMemberViewModel(Me, True, Nothing, Nothing)
            'create a lookup to hold the group member information
            With GroupMemberViewModel
                ' Starts with no model, only the lookup data from the reply.
                .LKViewModel = New LKGroupMemberViewModel With {.LKGroupMemberModel = GroupMemberModel}
            End With

            'assign the CurrentGroupMemberViewModel
            Dim CurrentGroupMemberViewModel As GroupMemberViewModel = GroupMemberViewModel

            'load the Group member
            ReturnContext = Await CurrentGroupMemberViewModel.GetItem(0)
            If ReturnContext.Success = False Then

                'display an error
                DisplayErrorMessage("Error Loading Member", ReturnContext.ErrorContext.ToString)
                Return ReturnContext
            End If

            'load the available leave reasons, if available

            'available leave reasons
            Dim LeaveReasonProxy = New LeaveReasonProxy()

            'Load the item lookup
            Dim LeaveReasonLookupReply = Await LeaveReasonProxy.LeaveReasonLookupAsync("", False)
            If LeaveReasonLookupReply.Success = False Then
                'display an error
                DisplayErrorMessage("Error Loading Leave Reason Lookup", LeaveReasonLookupReply.ErrorContext.ToString)
                Return LeaveReasonLookupReply.ToServerReplyContext
            End If

            'create the viewmodels
            LeaveReasonLK = New List(Of LKLeaveReasonViewModel)
            For Each LeaveReason In LeaveReasonLookupReply.ModelList
                Dim LeaveReasonvm As New LKLeaveReasonViewModel
                LeaveReasonvm.LKLeaveReasonModel = LeaveReason
                LeaveReasonLK.Add(LeaveReasonvm)
            Next

            'create the group lookup
            'Create the proxy
            Dim GroupProxy = New GroupProxy()

            'Load the item lookup
            Dim GroupLookupReply = Await GroupProxy.GroupLookupItemAsync(GroupMemberModel.GroupID, False)

            If GroupLookupReply.Success = False Then
                'display an error
                DisplayErrorMessage("Error Loading Group Lookup", GroupLookupReply.ErrorContext.ToString)

                'return the reply
                Return GroupLookupReply.ToServerReplyContext
            End If

            GroupLK = New List(Of LKGroupViewModel)
            With GroupLK
                .Add(New LKGroupViewModel With {.LKGroupModel = GroupLookupReply.Model})
            End With

            'update the view
            RaisePropertyChanged("vmFilteredList")
            SetSelected(-1, True)

        End If

        ' On success the member lookup reply is returned, not the reply from GetItem.
        Return ServerGroupMemberReply

    End Function

#End Region

#Region "LoadMembersLookupByGroup"

    ''' <summary>
    ''' Loads no lookups, unlike LoadMembersByPupilAsync. vmList is replaced first, so a failed
    ''' reply leaves it empty, and SetSelected still runs.
    ''' </summary>
    Public Async Function LoadMembersLookupByGroupAsync(ByVal GroupID As Guid, FinanceManager As FinanceManager) As Task(Of ServerReplyContext)
        'used to open a Group and payer filtered on the current activity

        '1  Pre-filter  - populate the viewmodel in the viewmodel
        '1a get the filter data
        'GroupID

        'pass this data down to the containerviewmodel so it can update the viewmodel
        '2a create the group view here to show the correct filter status

        '2b  Run filter - get the dataproxy and load the items in the viewmode
        '3 High light the pupil
        '4 Load the current group member (if not loaded already.....)

        'attach the finance manager
        Me.FinanceManager = FinanceManager

        Dim GroupMemberProxy = New DataProxy.GroupMemberProxy
        Dim ServerGroupMembersReply = Await GroupMemberProxy.GroupMemberLookupByGroupIDAsync(GroupID, False)

        'if the group members were retrieved then load them in the loop
        vmList = New ObservableCollection(Of IPupilActivityViewModel)
        If ServerGroupMembersReply.Success = True Then

            For Each GroupMemberModel In ServerGroupMembersReply.ModelList

                'create a new GroupMember View Model to hold the group member in
                Dim GroupMemberViewModel = New GroupMemberViewModel(Me, True, Nothing, Nothing)
                'create a lookup to hold the group member information
                With GroupMemberViewModel
                    .LKViewModel = New LKGroupMemberViewModel With {.LKGroupMemberModel = GroupMemberModel}
                End With

                'assign the CurrentGroupMemberViewModel
                Dim CurrentGroupMemberViewModel As GroupMemberViewModel = GroupMemberViewModel

            Next

        End If

        'the activity members are already loaded
        RaisePropertyChanged("vmFilteredList")
        SetSelected(-1, True)

        Return ServerGroupMembersReply

    End Function

#End Region

#Region "LoadMembersByPupil"

    ''' <summary>
    ''' Lookups are awaited before the query. In dependency mode LoadLookups loads nothing, so
    ''' the lists come from the parent.
    ''' </summary>
    Public Async Function LoadMembersByPupilAsync(ByVal PupilID As Guid, FinanceManager As FinanceManager) As Task(Of ServerReplyContext)
        'used to open a Group and payer filtered on the current activity
        'pass this data down to the containerviewmodel so it can update the viewmodel
        '2a create the group view here to show the correct filter status

        'attach the finance manager
        Me.FinanceManager = FinanceManager

        'before performing a filter, load the lookups
        Await LoadLookups()

        'get the group members that satisfy the filter criteria from the database
        Dim GroupMemberProxy = New DataProxy.GroupMemberProxy
        Dim ServerGroupMembersReply = Await GroupMemberProxy.GroupMemberLookupByPupilIDAsync(PupilID, False)

        'if the group members were retrieved then load them in the loop
        vmList = New ObservableCollection(Of IPupilActivityViewModel)
        If ServerGroupMembersReply.Success = True Then

            For Each GroupMemberModel In ServerGroupMembersReply.ModelList

                'create a new GroupMember View Model to hold the group member in
                Dim GroupMemberViewModel = New GroupMemberViewModel(Me, True, Nothing, Nothing)
                'create a lookup to hold the group member information
                With GroupMemberViewModel
                    .LKViewModel = New LKGroupMemberViewModel With {.LKGroupMemberModel = GroupMemberModel}
                End With

                'assign the CurrentGroupMemberViewModel
                Dim CurrentGroupMemberViewModel As GroupMemberViewModel = GroupMemberViewModel

            Next

        End If

        'the activity members are already loaded
        RaisePropertyChanged("vmFilteredList")
        SetSelected(-1, True)

        Return ServerGroupMembersReply

    End Function

#End Region

#Region "LoadMembersByDebtor"

    ''' <summary>
    ''' Works like LoadMembersByPupilAsync but does not load the lookups first.
    ''' </summary>
    Public Async Function LoadMembersByDebtorAsync(ByVal Debtor As Guid, FinanceManager As FinanceManager) As Task(Of ServerReplyContext)
        'used to open a Group and payer filtered on the current activity
        'pass this data down to the containerviewmodel so it can update the viewmodel
        '2a create the group view here to show the correct filter status

        'attach the finance manager
        Me.FinanceManager = FinanceManager

        'get the group members that satisfy the filter criteria from the database
        Dim GroupMemberProxy = New DataProxy.GroupMemberProxy
        Dim ServerGroupMembersReply = Await GroupMemberProxy.GroupMemberLookupByDebtorAsync(Debtor, False)

        'if the group members were retrieved then load them in the loop
        vmList = New ObservableCollection(Of IPupilActivityViewModel)
        If ServerGroupMembersReply.Success = True Then

            For Each GroupMemberModel In ServerGroupMembersReply.ModelList

                'create a new GroupMember View Model to hold the group member in
                Dim GroupMemberViewModel = New GroupMemberViewModel(Me, True, Nothing, Nothing)
                'create a lookup to hold the group member information
                With GroupMemberViewModel
                    .LKViewModel = New LKGroupMemberViewModel With {.LKGroupMemberModel = GroupMemberModel}
                End With

                'assign the CurrentGroupMemberViewModel
                Dim CurrentGroupMemberViewModel As GroupMemberViewModel = GroupMemberViewModel

            Next

        End If

        'the activity members are already loaded
        RaisePropertyChanged("vmFilteredList")
        SetSelected(-1, True)

        Return ServerGroupMembersReply

    End Function

#End Region

#End Region

#Region "CRUD Socket Events"

#End Region

#Region "Validation"

#End Region

#Region "Finance"

#End Region

End Class
