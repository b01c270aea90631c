' Keeps a list of contact activity view models for a record card, fills it from the server through
' ContactActivityProxy, tracks which items have pending changes and sends those changes back. The
' collection runs in one of two modes set by IsDependancyViewModel: standalone, it fetches its own
' user and campaign stage lookups, and dependent, it reads those lookups from ParentViewModel by
' property name. On the load path, GetItem and the GetItemsBy functions fetch data, refill vmList,
' reset the selection and load lookups, while LoadDependantList builds the list from models the
' caller already holds. On the save path, IncrementUpdateStages runs before UpdateListAsync, and
' each bumps one counter on the parent record card.
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

''' <summary>
''' Items live in vmList, which comes from the base class, and every refill also raises a change
''' notice for vmFilteredList so views bound to either list update.
''' </summary>
Public Class ContactActivityViewModelCollection
    Inherits ListBaseViewModelCollection(Of ContactActivityViewModel)


#Region "Public Constructors"
    ''' <summary>
    ''' Leaves every parent reference unset, so IncrementUpdateStages and UpdateListAsync skip the
    ''' parent counters. The design-mode instance is built this way.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' When no ParentViewModel is passed, the record card also acts as the parent view model.
    ''' IsDependancyViewModel defaults to True, so lookups are read from the parent unless the
    ''' caller passes False.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub
#End Region

#Region "Load List"
    ''' <summary>
    ''' Shared by all the GetItemsBy functions. It wraps each returned model in a view model created
    ''' with this collection as its owner.
    ''' </summary>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of ContactActivityModel))
        If ServerReply.Success Then
            ' The clear only happens on success, so a failed reply keeps the items that were
            ' already loaded.
            vmList.Clear()

            For Each ContactActivityModel As ContactActivityModel In ServerReply.ModelList
                ' The model goes in through ItemModelBase here, while LoadDependantList assigns
                ' ItemModel instead.
                Dim ContactActivityViewModel As New ContactActivityViewModel(Me, True) With {.ItemModelBase = ContactActivityModel}
            Next

            Me.RaisePropertyChanged("vmList")
            Me.RaisePropertyChanged("vmFilteredList")

        End If
        ' This sits outside the success check, so the selection is also reset after a failed reply
        ' whenever old items remain.
        If vmList.Count > 0 Then Me.SetSelected(-1)
    End Sub

    ''' <summary>
    ''' Builds the list from child models the caller already has, such as those nested in a parent
    ''' reply from GetItem, without calling the server.
    ''' </summary>
    Public Sub LoadDependantList(ItemList As List(Of ContactActivityModel))
        ' The list is replaced with a new instance rather than cleared, so the notices at the end
        ' are what point bindings at the new collection.
        vmList = New ObjectModel.ObservableCollection(Of ContactActivityViewModel)

        For Each ContactActivityModel As ContactActivityModel In ItemList
            Dim ContactActivityViewModel As New ContactActivityViewModel(Me, True) With {.ItemModel = ContactActivityModel}
        Next
        If vmList.Count > 0 Then Me.SetSelected(-1)
        Me.RaisePropertyChanged("vmList")
        Me.RaisePropertyChanged("vmFilteredList")
    End Sub


#End Region

#Region "Add"
    ''' <summary>
    ''' Wraps one model, copying its ContactActivity key into ID so that RefreshModifiedItem can
    ''' find it later, and hands the view model back to the caller.
    ''' </summary>
    Public Function Add(ContactActivityModel As ContactActivityModel) As ContactActivityViewModel
        Dim ContactActivityViewModel As New ContactActivityViewModel(Me, True) With {.ID = ContactActivityModel.ContactActivity, .ItemModelBase = ContactActivityModel}
        Return ContactActivityViewModel
    End Function
#End Region

#Region "Refresh"
    ''' <summary>
    ''' The ID must belong to an item in vmList. Otherwise FirstOrDefault yields Nothing and the
    ''' next call throws.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim ContactActivityViewModel = vmList.Where(Function(List) List.ID = ID).FirstOrDefault
        ContactActivityViewModel.RaisePropertyChanged("")
    End Sub
#End Region

#Region "Update Stages"
    ''' <summary>
    ''' Adds exactly one stage per save, whatever the number of pending items: three changed items
    ''' add 1 and none adds 0. UpdateListAsync adds one to UpdateProgress, so the parent can compare
    ''' the two counters.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If ParentRecordCardViewModel IsNot Nothing Then
            If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If
    End Sub
#End Region

#Region "Lookups"
    'Tightly Bound Lookups. These Are Available to Me and All my SubViewModels
    Public Property UserLK As List(Of LKUserViewModel)
        Get
            ' In dependent mode the getter returns the parent's UserLK and never reads m_UserLK,
            ' so calling the setter has no visible effect.
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKUserViewModel))("UserLK")
            Else
                Return m_UserLK
            End If
        End Get
        Set(value As List(Of LKUserViewModel))
            m_UserLK = value
        End Set
    End Property
    Private m_UserLK As List(Of LKUserViewModel)

    Public ReadOnly Property AvailableUserLK As List(Of LKUserViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKUserViewModel))("AvailableUserLK")
            Else
                ' In standalone mode UserLK must already be set, either by LoadLookups or by the
                ' setter. LoadLookups assigns an empty list on failure, so after it runs this
                ' filter returns an empty list rather than failing.
                Return UserLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get
    End Property

    Public Property CampaignStageLK As List(Of LKCampaignStageViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKCampaignStageViewModel))("CampaignStageLK")
            Else
                Return m_CampaignStageLK
            End If
        End Get
        Set(value As List(Of LKCampaignStageViewModel))
            m_CampaignStageLK = value
        End Set
    End Property
    Private m_CampaignStageLK As List(Of LKCampaignStageViewModel)

    Public ReadOnly Property AvailableCampaignStageLK As List(Of LKCampaignStageViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKCampaignStageViewModel))("AvailableCampaignStageLK")
            Else
                ' The same rule applies to CampaignStageLK: it must be assigned before this is
                ' read in standalone mode.
                Return CampaignStageLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get
    End Property

#End Region

#Region "New Default Item"
    ''' <summary>
    ''' Each read builds a new collection with no parents and one design-time item.
    ''' </summary>
    Public Shared ReadOnly Property ContactActivityViewModelCollection_DesignMode As ContactActivityViewModelCollection
        Get
            Dim ContactActivityViewModelCollection As New ContactActivityViewModelCollection
            ContactActivityViewModelCollection.vmList.Add(ContactActivityViewModel.ContactActivityViewModel_DesignMode)
            Return ContactActivityViewModelCollection
        End Get
    End Property


#End Region

#Region "AddContactActivityViewModel From UserID. The User does not need to be a Contact so long as an Email is available"
    ''' <summary>
    ''' Sends to a single recipient with no CC or BCC lists by passing Nothing for both.
    ''' </summary>
    Public Overloads Sub AddContactActivityViewModel(UserID As Guid?, FromEmail As String, CommunicationInfo As CommunicationInfo, Subject As String, PlainContent As String, HTMLContent As String, SubstitutionTags As String, SubstitutionValues As String, Optional Attachments As List(Of ContactActivityAttachmentModel) = Nothing)
        ' UserID must have a value, because the narrowing conversion to Guid fails on an empty
        ' Nullable.
        Me.AddContactActivityViewModel(CType(UserID, Guid), FromEmail, New List(Of CommunicationInfo) From {CommunicationInfo}, Nothing, Nothing, Subject, PlainContent, HTMLContent, SubstitutionTags, SubstitutionValues, Attachments)
    End Sub
#End Region

#Region "AddContactActivityViewModel From Contact, Lead or User"
    Public Overloads Sub AddContactActivityViewModel(UserID As Guid, FromEmail As String, ToEmailList As List(Of CommunicationInfo), CcEmailList As List(Of CommunicationInfo), BccEmailList As List(Of CommunicationInfo), Subject As String, PlainContent As String, HTMLContent As String, SubstitutionTags As String, SubstitutionValues As String, Optional Attachments As List(Of ContactActivityAttachmentModel) = Nothing)
        Dim ContactActivityViewModel As New ContactActivityViewModel(Me, True)
        ' The mail content comes from ContactActivityModel.PrepareMail. No view model is returned
        ' to the caller.
        ContactActivityViewModel.ItemModel = ContactActivityModel.PrepareMail(UserID, FromEmail, ToEmailList, CcEmailList, BccEmailList, Subject, PlainContent, HTMLContent, SubstitutionTags, SubstitutionValues, Attachments)
    End Sub
#End Region

#Region "Get Items"
    ''' <summary>
    ''' Loads one activity together with the child collections chosen by the flag bits.
    ''' </summary>
    Public Shadows Async Function GetItem(ID As Guid, ContactActivityDependantsFlag As ContactActivityDependantEnum) As Task(Of ServerReplyContext)
        Dim ContactActivityProxy As New ContactActivityProxy
        Dim ServerReply As ServerModelReplyContext(Of ContactActivityModel) = Await ContactActivityProxy.GetContactActivityAsync(ID, ContactActivityDependantsFlag)
        If ServerReply.Success Then
            If ServerReply.Model IsNot Nothing Then
                vmList.Clear()
                Dim ContactActivityViewModel As New ContactActivityViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}

                ' Each child list loads only when its bit is set. A flag holding both bits fills
                ' both collections, and a flag holding neither leaves them as built.
                If (ContactActivityDependantsFlag And ContactActivityDependantEnum.ContactActivityItemModel) = ContactActivityDependantEnum.ContactActivityItemModel Then
                    ContactActivityViewModel.ContactActivityItemViewModelCollection.LoadDependantList(ServerReply.Model.ContactActivityItemModels)
                End If

                If (ContactActivityDependantsFlag And ContactActivityDependantEnum.ContactActivityAttachmentModel) = ContactActivityDependantEnum.ContactActivityAttachmentModel Then
                    ContactActivityViewModel.ContactActivityAttachmentViewModelCollection.LoadDependantList(ServerReply.Model.ContactActivityAttachmentModels)
                End If

                ' LoadLookups always returns True, so LookupsLoaded ends True and later calls on
                ' this instance skip the fetch.
                If Not IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookups()

                Me.SetSelected(-1)

                Me.RaisePropertyChanged("vmList")
                Me.RaisePropertyChanged("vmFilteredList")

            End If
        End If
        ' The reply is returned whatever its outcome. A failed reply, or one with no model, leaves
        ' vmList and the selection untouched.
        Return ServerReply
    End Function

    ''' <summary>
    ''' All four query functions follow the same steps: fetch, refill through LoadList, load lookups
    ''' when standalone, and return the raw reply so the caller can check Success.
    ''' </summary>
    Public Async Function GetItemsByUserID(UserID As Guid, IncludeContactActivityDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ContactActivityModel))
        Dim ContactActivityProxy As New ContactActivityProxy
        Dim ServerReply As ServerModelListReplyContext(Of ContactActivityModel) = Await ContactActivityProxy.GetContactActivityByUserIDAsync(UserID, IncludeContactActivityDependantsMask)
        LoadList(ServerReply)
        If Not IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookups()
        Return ServerReply
    End Function

    Public Async Function GetItemsByCampaignStage(CampaignStage As Guid, IncludeContactActivityDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ContactActivityModel))
        Dim ContactActivityProxy As New ContactActivityProxy
        Dim ServerReply As ServerModelListReplyContext(Of ContactActivityModel) = Await ContactActivityProxy.GetContactActivityByCampaignStageAsync(CampaignStage, IncludeContactActivityDependantsMask)
        LoadList(ServerReply)
        If Not IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookups()
        Return ServerReply
    End Function

    Public Async Function GetItemsByProviderMessageID(ProviderMessageID As String, IncludeContactActivityDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ContactActivityModel))
        Dim ContactActivityProxy As New ContactActivityProxy
        Dim ServerReply As ServerModelListReplyContext(Of ContactActivityModel) = Await ContactActivityProxy.GetContactActivityByProviderMessageIDAsync(ProviderMessageID, IncludeContactActivityDependantsMask)
        LoadList(ServerReply)
        If Not IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookups()
        Return ServerReply
    End Function

    Public Async Function GetItemsByCompletedScheduledTimeContactActivityTypeRetryNo(Completed As Date, ScheduledTime As Date, ContactActivityType As Byte, RetryNo As Byte, IncludeContactActivityDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ContactActivityModel))
        Dim ContactActivityProxy As New ContactActivityProxy
        Dim ServerReply As ServerModelListReplyContext(Of ContactActivityModel) = Await ContactActivityProxy.GetContactActivityByCompletedScheduledTimeContactActivityTypeRetryNoAsync(Completed, ScheduledTime, ContactActivityType, RetryNo, IncludeContactActivityDependantsMask)
        LoadList(ServerReply)
        If Not IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookups()
        Return ServerReply
    End Function
#End Region

#Region "UpdateList"
    ''' <summary>
    ''' Sends pending changes in three stages in a fixed order: first the sync rows, then the sync
    ''' deletes, then the full models. After that it refreshes each saved item's lookup entry.
    ''' </summary>
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        Dim ContactActivityProxy As New ContactActivityProxy
        'Update Children that are not Added to the DB
        Dim ContactActivityModelList As New List(Of syncContactActivityModel)
        Dim ContactActivityDeletedIDList As New List(Of Guid)
        ' Each pending item goes to at most one of two lists. Deleted items go to the delete
        ' list; other items whose lookup allows ModifyProperties go to the sync list, and the
        ' rest go to neither.
        Using enumerator = vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).GetEnumerator
            While enumerator.MoveNext
                Dim ContactActivityViewModel = enumerator.Current
                If ContactActivityViewModel.LKContactActivityViewModel IsNot Nothing AndAlso ContactActivityViewModel.LKContactActivityViewModel.ModifyProperties AndAlso Not ContactActivityViewModel.ItemModelBase.IsDeleted Then
                    Dim ContactActivityModel As New syncContactActivityModel
                    With ContactActivityModel
                        .ContactActivity = ContactActivityViewModel.ContactActivity
                        .Subject = ContactActivityViewModel.Subject
                        .UserID = ContactActivityViewModel.UserID
                        .DateStamp = ContactActivityViewModel.DateStamp
                        .ScheduledTime = ContactActivityViewModel.ScheduledTime
                        .Completed = ContactActivityViewModel.Completed
                        .ContactActivityType = CByte(ContactActivityViewModel.ContactActivityType)
                        .CCMail = ContactActivityViewModel.CCMail
                        .BCCMail = ContactActivityViewModel.BCCMail
                        .PlainContent = ContactActivityViewModel.PlainContent
                        .HTMLContent = ContactActivityViewModel.HTMLContent
                        .SubstitutionTags = ContactActivityViewModel.SubstitutionTags
                        .FromAddress = ContactActivityViewModel.FromAddress
                        .Archive = ContactActivityViewModel.Archive
                        .ProviderMessageID = ContactActivityViewModel.ProviderMessageID
                        .RetryNo = ContactActivityViewModel.RetryNo
                        .CampaignStage = ContactActivityViewModel.CampaignStage
                    End With
                    ContactActivityModelList.Add(ContactActivityModel)
                ElseIf ContactActivityViewModel.ItemModelBase.IsDeleted Then
                    ContactActivityDeletedIDList.Add(ContactActivityViewModel.ContactActivity)
                End If
            End While
        End Using

        ' A failed stage returns its reply at once. Stages that already succeeded are not undone
        ' here, and later stages do not run.
        If ContactActivityModelList.Count > 0 Then
            'Add or Update the ContactActivity
            ServerReply = Await ContactActivityProxy.UpdateContactActivityListToSyncAsync(True, ContactActivityModelList)
            If Not ServerReply.Success Then Return ServerReply
        End If

        If ContactActivityDeletedIDList.Count > 0 Then
            'Remove the appropriate records from CONTACTACTIVITY
            ServerReply = Await ContactActivityProxy.DeleteContactActivityListToSyncAsync(True, ContactActivityDeletedIDList)
            If Not ServerReply.Success Then Return ServerReply
        End If

        ' This list takes every pending item, including deleted ones and those the sync filter
        ' skipped, such as items with no lookup or with ModifyProperties off.
        Dim ContactActivityModelList2 As List(Of ContactActivityModel) = vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Select(Function(ContactActivityViewModel) ContactActivityViewModel.ItemModel).ToList
        If ContactActivityModelList2.Count > 0 Then
            'Add or Update the ContactActivity
            ServerReply = Await ContactActivityProxy.UpdateContactActivityListAsync(ContactActivityModelList2)
            If Not ServerReply.Success Then Return ServerReply
        End If

        ' Uses WasAddedOrModified, a separate flag from the pending one. A failed lookup fetch is
        ' skipped quietly and does not change the reply that is returned.
        For Each ContactActivityViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
            Dim ServerLKModelReply As ServerLKModelReplyContext(Of LKContactActivityModel) = Await ContactActivityProxy.ContactActivityLookupItemAsync(ContactActivityViewModel.ContactActivity)
            If ServerLKModelReply.Success AndAlso ContactActivityViewModel.LKContactActivityViewModel IsNot Nothing Then
                ContactActivityViewModel.LKContactActivityViewModel.LKContactActivityModel = ServerLKModelReply.Model
            End If
        Next
        ' The counter is bumped only when all stages pass. An early return leaves UpdateProgress
        ' unchanged, so it stays behind UpdateStages.
        If ParentRecordCardViewModel IsNot Nothing Then ParentRecordCardViewModel.UpdateProgress += 1
        Return ServerReply
    End Function
#End Region

#Region "Load Lookups"
    ''' <summary>
    ''' Runs its body once per instance, because the guard flag is set before the first await.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If Not LookupsLoaded Then
            LookupsLoaded = True 'Set this first to ensure this is not a loop

            ' In dependent mode nothing is fetched, and the lookup getters read from the parent
            ' instead.
            If Not IsDependancyViewModel Then
                Dim UserProxy As New UserProxy
                Dim UserServerReply As ServerLKModelListReplyContext(Of LKUserModel) = Await UserProxy.UserLookupAsync()
                Dim UserViewModelList As New List(Of LKUserViewModel)
                If UserServerReply.Success Then
                    For Each UserModel As LKUserModel In UserServerReply.ModelList
                        Dim UserViewModel As New LKUserViewModel With {.LKUserModel = UserModel}
                        UserViewModelList.Add(UserViewModel)
                    Next

                    UserLK = UserViewModelList
                Else
                    ' An empty list on failure keeps the Available getters from meeting Nothing.
                    ' LookupsLoaded stays True, so no retry happens.
                    UserLK = New List(Of LKUserViewModel)
                End If
                ' Display-name notices are raised here so that bindings which resolve names
                ' against the lookup refresh once the list arrives.
                Me.RaisePropertyChanged("AvailableUserLK")
                Me.RaisePropertyChanged("User_DisplayName")
                Me.RaisePropertyChanged("UserID_DisplayName")

                Dim CampaignStageProxy As New CampaignStageProxy
                Dim CampaignStageServerReply As ServerLKModelListReplyContext(Of LKCampaignStageModel) = Await CampaignStageProxy.CampaignStageLookupAsync()
                Dim CampaignStageViewModelList As New List(Of LKCampaignStageViewModel)
                If CampaignStageServerReply.Success Then
                    For Each CampaignStageModel As LKCampaignStageModel In CampaignStageServerReply.ModelList
                        Dim CampaignStageViewModel As New LKCampaignStageViewModel With {.LKCampaignStageModel = CampaignStageModel}
                        CampaignStageViewModelList.Add(CampaignStageViewModel)
                    Next

                    CampaignStageLK = CampaignStageViewModelList
                Else
                    CampaignStageLK = New List(Of LKCampaignStageViewModel)
                End If
                Me.RaisePropertyChanged("AvailableCampaignStageLK")
                Me.RaisePropertyChanged("CampaignStage_DisplayName")
                Me.RaisePropertyChanged("CampaignStage_DisplayName")

            End If
        End If
        ' Returns True even when both lookup fetches failed, so callers cannot tell success from
        ' failure by this value.
        Return True
    End Function
#End Region

End Class
