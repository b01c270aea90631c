' Keeps a list of contact activity view models. It loads them from ContactActivityProxy by ID, by
' page, by campaign stage, by user or by provider message ID. It builds new activities for email
' and SMS sending, and saves changes back in one batch. Each load path either goes through
' LoadListAsync or builds ContactActivityViewModel objects with this collection as owner, then
' raises change notices for VmList and VmFilteredList. A standalone collection fetches the
' campaign stage lookup itself, while a dependency collection reads lookups from ParentViewModel
' by property name. Saving runs in a fixed order: send the changed models, run per-item user code,
' then accept changes and drop deleted items.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Public Class ContactActivityViewModelCollection
    Inherits ListBaseViewModelCollection(Of Xperios.ViewModels.ContactActivityViewModel)

    ''' <summary>
    ''' IsDependancyViewModel defaults to True, which makes the lookup properties read from
    ''' ParentViewModel instead of this collection's own fields; pass False for a collection that
    ''' loads its own lookups.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
        ' The root, the parent and the dependency flag are all assigned before InitialiseViewModel
        ' runs, so that call sees them in place.
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        MyBase.ComplexViewModel = False

        Call Me.InitialiseViewModel()
    End Sub


#Region " User Grid Label Constants "

    ''' <summary>
    ''' Each column label follows the same two-step rule: UserGetLabelDsc fills ColLabel by
    ''' reference and returns True when the user has an override; otherwise the language string for
    ''' the same key is used, with the second argument as the default text.
    ''' </summary>
    Public ReadOnly Property BCCMail_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not Me.UserGetLabelDsc("BCCMail", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("BCCMail", "BCCMail")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property CampaignStage_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not Me.UserGetLabelDsc("CampaignStage", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("CampaignStage", "Campaign Stage")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property CCMail_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not Me.UserGetLabelDsc("CCMail", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("CCMail", "CCMail")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property Completed_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not Me.UserGetLabelDsc("Completed", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("Completed", "Completed")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property ContactActivity_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not Me.UserGetLabelDsc("ContactActivity", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("ContactActivity", "Contact Activity")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property ContactActivityType_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not Me.UserGetLabelDsc("ContactActivityType", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("ContactActivityType", "Contact Activity Type")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property DateStamp_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not Me.UserGetLabelDsc("DateStamp", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("DateStamp", "Date Stamp")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property EmailTemplate_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not Me.UserGetLabelDsc("EmailTemplate", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("EmailTemplate", "Email Template")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property EmailTemplateType_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not Me.UserGetLabelDsc("EmailTemplateType", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("EmailTemplateType", "Email Template Type")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property FromAddress_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not Me.UserGetLabelDsc("FromAddress", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("FromAddress", "From Address")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property HTMLContent_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not Me.UserGetLabelDsc("HTMLContent", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("HTMLContent", "HTMLContent")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property NoOfMessageCredits_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not Me.UserGetLabelDsc("NoOfMessageCredits", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("NoOfMessageCredits", "No Of Message Credits")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property PlainContent_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not Me.UserGetLabelDsc("PlainContent", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("PlainContent", "Plain Content")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property ProviderMessageID_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not Me.UserGetLabelDsc("ProviderMessageID", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("ProviderMessageID", "Provider Message ID")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property ScheduledTime_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not Me.UserGetLabelDsc("ScheduledTime", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("ScheduledTime", "Scheduled Time")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property SecureMessageSenderID_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not Me.UserGetLabelDsc("SecureMessageSenderID", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("SecureMessageSenderID", "Secure Message Sender ID")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property SMSSendResultCode_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not Me.UserGetLabelDsc("SMSSendResultCode", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("SMSSendResultCode", "SMSSend Result Code")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property Subject_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not Me.UserGetLabelDsc("Subject", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property SubstitutionTags_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not Me.UserGetLabelDsc("SubstitutionTags", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("SubstitutionTags", "Substitution Tags")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property UserID_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not Me.UserGetLabelDsc("UserID", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("UserID", "User ID")
            End If
            Return ColLabel
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Adds exactly one to RootViewModel.UpdateStages when at least one item has a pending add,
    ''' change or delete, so three changed items still count as one stage; nothing happens without a
    ''' root or without changes.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If Me.RootViewModel IsNot Nothing Then
            ' Items whose ItemModelBase is Nothing are skipped so that the state check never runs
            ' on a missing model.
            If (From x In Me.VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
                Me.RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub

    Private m_CampaignStageLK As List(Of LKCampaignStageViewModel)
    ''' <summary>
    ''' In dependency mode the getter ignores m_CampaignStageLK and asks the parent for its
    ''' CampaignStageLK by name, so the parent must expose a value under that exact name.
    ''' </summary>
    Public Property CampaignStageLK As List(Of LKCampaignStageViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKCampaignStageViewModel))("CampaignStageLK")
            End If

            Return m_CampaignStageLK
        End Get
        Set(ByVal value As List(Of LKCampaignStageViewModel))
            m_CampaignStageLK = value
        End Set
    End Property

    ''' <summary>
    ''' A standalone collection narrows CampaignStageLK through the base FilterLookup, keyed by the
    ''' CampaignStage column; a dependency collection takes the parent's already filtered list.
    ''' </summary>
    Public ReadOnly Property AvailableCampaignStageLK As List(Of LKCampaignStageViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKCampaignStageViewModel))("AvailableCampaignStageLK")
            End If

            Return Me.FilterLookup(Of LKCampaignStageViewModel)("CampaignStage", Me.CampaignStageLK)
        End Get
    End Property

    ''' <summary>
    ''' Returns a deferred Where over VmFilteredList, so the three SMS activity types are filtered
    ''' again each time the result is enumerated, and it reflects later list changes.
    ''' </summary>
    Public ReadOnly Property ListOfSMS() As IEnumerable(Of ContactActivityViewModel)
        Get
            Return Me.VmFilteredList.Where(Function(x) x.ContactActivityType = ContactActivityModel.ContactActivityTypeEnum.DeliverySMS OrElse
                                                      x.ContactActivityType = ContactActivityModel.ContactActivityTypeEnum.SendSMS OrElse
                                                       x.ContactActivityType = ContactActivityModel.ContactActivityTypeEnum.SMSMarketing)
        End Get
    End Property


#Region "Labels"
    ''' <summary>
    ''' Unlike the labels above, these two skip the user override and always come straight from the
    ''' language strings; MessageCredits uses its own key, not the NoOfMessageCredits key.
    ''' </summary>
    Public ReadOnly Property SecureMessage_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("SecureMessage", "Secure Message")
        End Get
    End Property

    Public ReadOnly Property MessageCredits_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("MessageCredits_ColLabel", "No. Of Message Credits")
        End Get
    End Property
#End Region
#Region "Add View Models"

    ''' <summary>
    ''' Builds an email-style activity with the content type fixed to TextContent; the returned
    ''' ServerReplyContext is a new one and carries no result from the model creation.
    ''' </summary>
    Public Function AddContactActivityViewModel(ByVal UserID As Guid,
                                           ByVal FromEmail As String,
                                           ByVal ToEmailList As List(Of CommunicationInfoModel),
                                           ByVal CcEmailList As List(Of CommunicationInfoModel),
                                           ByVal BccEmailList As List(Of CommunicationInfoModel),
                                           ByVal Subject As String,
                                           ByVal EmailTemplateContent As String,
                                           ByVal SubstitutionTags As String,
                                           Optional ByVal ScheduledDateTime? As Date = Nothing,
                                           Optional ByVal Attachments As List(Of ContactActivityAttachmentModel) = Nothing) As ServerReplyContext

        Dim NewContactActivityModel = ContactActivityModel.CreateContactActivityModel(UserID, FromEmail, ToEmailList, CcEmailList, BccEmailList, Subject, MessageContentTemplateModel.MessageContentTypeEnum.TextContent, EmailTemplateContent, SubstitutionTags, ScheduledDateTime, Attachments)

        ' This collection is passed as the owner of the new view model; nothing else in this
        ' method puts the item into VmList.
        Dim ContactActivityViewModel = New Xperios.ViewModels.ContactActivityViewModel(Me, True, NewContactActivityModel, Nothing, False)

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Single-recipient form: the caller supplies the content type, contact, recipient,
    ''' substitution values and link, and no template lookup is done here, unlike the Async
    ''' overloads below.
    ''' </summary>
    Public Function AddContactActivityViewModel(ByVal UserID As System.Guid,
                                           ByVal FromEmail As String,
                                           ByVal ToEmail As String,
                                           ByVal Subject As String,
                                           ByVal ContactID As Guid,
                                           ByVal Recipient As Guid?,
                                           ByVal EmailTemplateContent As String,
                                           ByVal MessageContentType As MessageContentTemplateModel.MessageContentTypeEnum,
                                           ByVal SubstitutionTags As String,
                                           ByVal SubstitutionValues As String,
                                           ByVal LinkType As Integer,
                                           ByVal LinkID As Guid?,
             Optional ByVal ScheduledDateTime? As Date = Nothing,
             Optional ByVal Attachments As List(Of ContactActivityAttachmentModel) = Nothing) As ServerReplyContext

        Dim AddContact = ContactActivityModel.CreateContactActivityModel(UserID, FromEmail, ToEmail, ContactID, Recipient, Subject, MessageContentType, EmailTemplateContent, SubstitutionTags, SubstitutionValues, LinkType, LinkID, ScheduledDateTime, Attachments)

        Dim ContactActivityViewModel = New Xperios.ViewModels.ContactActivityViewModel(Me, True, AddContact, Nothing, False)

        Return New ServerReplyContext

    End Function


#End Region

#Region " Specialisation of GetItemAsync such that it ALSO fetches required dependants. "

    ''' <summary>
    ''' Replaces the whole list with the single activity fetched by ID, and loads only the child
    ''' collections whose bits are set in ContactActivityDependantsFlag.
    ''' </summary>
    Public Overloads Async Function GetItemAsync(ByVal ID As Guid, ContactActivityDependantsFlag As ContactActivityDependantEnum) As Task(Of ServerReplyContext)

        Dim ServerReply = Await New ContactActivityProxy(MyBase.UseMaster, False).GetContactActivityModelAsync(ID, ContactActivityDependantsFlag)

        ' When the call fails or the server returns no model, VmList is left as it was and the
        ' reply is still returned to the caller.
        If ServerReply.Success AndAlso ServerReply.Model IsNot Nothing Then

            ' Clearing happens only after a good reply, so a failed fetch never empties a list
            ' that is on screen.
            Me.VmList.Clear()

            Dim ContactActivityViewModel As New ContactActivityViewModel(Me, True, ServerReply.Model, Nothing, False)

            ' The item is initialised before its child collections are filled, so those
            ' collections load into a view model whose own data is already in place.
            Await ContactActivityViewModel.InitialiseDataloadAsync()


            ' And is a bitwise test here: with a flag of ContactActivityItem Or
            ' ContactActivityAttachment both branches run, and with only ContactActivityAttachment
            ' set this one is skipped.
            If ContactActivityDependantsFlag And ContactActivityDependantEnum.ContactActivityItem Then
                Await ContactActivityViewModel.ContactActivityItemViewModelCollection.LoadDependantListAsync(ServerReply.Model.ContactActivityItemModels)
            End If

            If ContactActivityDependantsFlag And ContactActivityDependantEnum.ContactActivityAttachment Then
                Await ContactActivityViewModel.ContactActivityAttachmentViewModelCollection.LoadDependantListAsync(ServerReply.Model.ContactActivityAttachmentModels)
            End If


            ' Only a standalone collection loads lookups; a dependency collection gets them
            ' through ParentViewModel.
            If Not Me.IsDependancyViewModel Then
                Me.LookupsLoaded = Await Me.LoadLookupsAsync()
            End If

            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")

        End If

        Return ServerReply

    End Function

#End Region

#Region " Specialisation of 'GetListAsync' so that we can load the language specific user GRID label content. "


    ''' <summary>
    ''' Offset = 0 is passed as the ClearList argument, so the first page replaces the list and
    ''' later pages append to it: Offset 0 with Take 50 clears the list, and Offset 50 adds the next
    ''' page to it.
    ''' </summary>
    Public Overloads Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)

        Dim ServerReply As ServerModelListReplyContext(Of ContactActivityModel)
        ' The Using block disposes the proxy even though the Return sits inside it, after the list
        ' has been loaded.
        Using ContactActivityProxy As New ContactActivityProxy(MyBase.UseMaster, False)
            ServerReply = Await ContactActivityProxy.GetContactActivityModelListAsync(Xperios.ViewModels.XperiosViewModel.IncludeArchive, Offset, Take)

            Await Me.LoadListAsync(ServerReply, Offset = 0)

            Return ServerReply.ToServerReplyContext
        End Using

    End Function

#End Region

#Region " Specialisation of the 'LoadList' functionality allowing for language specific label content to be loaded. "

    ''' <summary>
    ''' ClearList defaults to False, so repeated calls add to the existing list unless the caller
    ''' asks for a reset; the mask is passed on to the proxy as given.
    ''' </summary>
    Public Overloads Async Function GetItemsByCampaignStageAsync(ByVal CampaignStage As Guid,
                                                    Optional ByVal IncludeContactActivityDependantsMask As Integer = 0,
                                                    Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactActivityModel))

        'Get Item(s) from Data Server.
        Dim ServerReply As ServerModelListReplyContext(Of ContactActivityModel) = Await New ContactActivityProxy(MyBase.UseMaster, False).GetContactActivityModelListByCampaignStageAsync(CampaignStage, IncludeContactActivityDependantsMask)

        'Load the LIST from the Server Reply.
        Await Me.LoadListAsync(ServerReply, ClearList)

        ' Lookups are loaded even when the server reply failed, because this check does not look
        ' at ServerReply.Success.
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Same flow as the campaign stage fetch, filtered by user, and it also appends by default.
    ''' </summary>
    Public Overloads Async Function GetItemsByUserIDAsync(ByVal UserID As Guid,
                                                   Optional ByVal IncludeContactActivityDependantsMask As Integer = 0,
                                                   Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactActivityModel))

        'Get Item(s) from Data Server.
        Dim ServerReply As ServerModelListReplyContext(Of ContactActivityModel) = Await New ContactActivityProxy(MyBase.UseMaster, False).GetContactActivityModelListByUserIDAsync(UserID, IncludeContactActivityDependantsMask)

        'Load the LIST from the Server Reply.
        Await Me.LoadListAsync(ServerReply, ClearList)


        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Same flow again, filtered by the provider's message ID string.
    ''' </summary>
    Public Overloads Async Function GetItemsByProviderMessageIDAsync(ByVal ProviderMessageID As String,
                                                    Optional ByVal IncludeContactActivityDependantsMask As Integer = 0,
                                                    Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactActivityModel))

        'Get Item(s) from Data Server.
        Dim ServerReply As ServerModelListReplyContext(Of ContactActivityModel) = Await New ContactActivityProxy(MyBase.UseMaster, False).GetContactActivityModelListByProviderMessageIDAsync(ProviderMessageID, IncludeContactActivityDependantsMask)

        'Load the LIST from the Server Reply.
        Await Me.LoadListAsync(ServerReply, ClearList)

        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Does nothing on a failed reply, so there is no clear and no change notice. On success each
    ''' model becomes a new view model owned by this collection and is initialised one at a time, in
    ''' server order.
    ''' </summary>
    Private Overloads Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ContactActivityModel), Optional ByVal ClearList As Boolean = True) As Task

        If ServerReply.Success Then

            If ClearList Then
                Me.VmList.Clear()
            End If

            For Each Model In ServerReply.ModelList

                ' Each InitialiseDataloadAsync is awaited before the next model is built, so the
                ' items initialise in turn rather than in parallel.
                Await New ContactActivityViewModel(Me, True, Model, Nothing, False).InitialiseDataloadAsync()

            Next

            ' Notices are raised once after the whole batch rather than per item, so bound views
            ' refresh a single time.
            Call Me.RaisePropertyChanged("VmList")
            Call Me.RaisePropertyChanged("VmFilteredList")

        End If

    End Function

    ''' <summary>
    ''' Merges child records into the list by their ContactActivity key: a matching view model gets
    ''' the new model in place, and an unmatched record gets a new view model. Either way the item
    ''' is initialised and its linked tables are fetched. A Nothing ItemList fails at the For Each.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of ContactActivityModel)) As Task
        For Each Item In ItemList

            Dim Vm = (From x In Me.VmList Where x.ContactActivity = Item.ContactActivity).FirstOrDefault

            If Vm Is Nothing Then
                Vm = New ContactActivityViewModel(Me, True, Item, Nothing, False)
            Else
                ' Reusing the existing view model keeps its identity for anything bound to it,
                ' while its data is replaced by the incoming model.
                Vm.ItemModel = Item
            End If

            ' Initialisation runs before GetLinkedTablesAsync, so linked tables load against the
            ' new model data.
            Await Vm.InitialiseDataloadAsync()

            Await Vm.GetLinkedTablesAsync()

        Next

    End Function

    ''' <summary>
    ''' By default every item that is modified or newly created is sent. Saving stops at the first
    ''' failure, before AcceptAllChanges, so failed changes stay pending for a retry.
    ''' </summary>
    Public Overloads Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = (ObjectStateActionEnum.AllModified Or ObjectStateActionEnum.Create)) As Task(Of ServerReplyContext)

        Dim SReply = New ServerReplyContext
        Dim Proxy = New ContactActivityProxy(MyBase.UseMaster, False)

        ' Only the models that need updating under ObjectStateAction are collected, and they go to
        ' the server in one list.
        Dim ListA = (From x In Me.VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction) Select x.ItemModel).ToList

        ' With nothing to send, the server call and the per-item AfterUpdateUserCodeAsync step are
        ' skipped, but the process step below still runs for every item.
        If ListA.Count > 0 Then

            SReply = Await Proxy.UpdateContactActivityModelListAsync(ListA)

            If Not SReply.Success Then
                Return SReply
            End If

            ' This step covers the items the save actually touched (added, modified or deleted)
            ' and stops at the first failed reply.
            For Each Vm In (From x In Me.VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())

                SReply = Await Vm.AfterUpdateUserCodeAsync()

                If Not SReply.Success Then
                    Return SReply
                End If

            Next

            If RootViewModel IsNot Nothing Then
                ' Progress moves by one per collection saved, not per item.
                RootViewModel.UpdateProgress += 1 'Increments the BaseXperios ViewModel update percent-complete.
            End If
        End If

        'Notify all items that user code is to be processed AFTER the list has been updated by this BaseXperios ViewModel.
        For Each Vm In Me.VmList

            ' Runs for every item in the list, changed or not. If VmList is empty and nothing was
            ' sent, the method returns the fresh ServerReplyContext created at the start.
            SReply = Await Vm.AfterUpdateProcessUserCodeAsync()

            If Not SReply.Success Then
                'Notify who? is the real question and does the change as saved even matter???
                Vm.Modified = False
                Return SReply
            End If

        Next

        'Accept the changes on all ACTIVE items and remove all ITEMs marked as DELETED.
        For Each Vm As ContactActivityViewModel In (From x In Me.VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            Vm.ItemModel.AcceptAllChanges()
            ' The removal check reads ObjectState after AcceptAllChanges has run on the model.
            If Vm.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
                Call Me.VmList.Remove(Vm) 'Removes the item from the list of active ITEM Models within the BASE ViewModel.
            End If
        Next

        Return SReply

    End Function

#End Region

#Region " Specialisation of 'LoadLookupsAsync' for LOOKUP LIST's. "
    'Each LOOKUP List MUST implement these methods and use @LookupHelper where possible to reduce code repetition.

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' The LookupsLoaded guard makes repeated calls cheap, because only the first call does any
        ' work. A dependency collection sets the flag without fetching, since its lookups come
        ' from the parent. The method returns True in every case.
        If Not MyBase.LookupsLoaded Then

            If Not Me.IsDependancyViewModel Then

                ' The campaign stage lookup is fetched from CampaignStageProxy, and each model is
                ' wrapped in an LKCampaignStageViewModel.
                Dim ServerReply As ServerLKModelListReplyContext(Of LKCampaignStageModel) = Await New CampaignStageProxy(MyBase.UseMaster, False).CampaignStageLookupAsync("")
                Dim LKList As New List(Of LKCampaignStageViewModel)

                If ServerReply.Success Then
                    For Each Model In ServerReply.ModelList
                        LKList.Add(New LKCampaignStageViewModel() With {.LKCampaignStageModel = Model})
                    Next
                    Me.CampaignStageLK = LKList
                Else
                    ' On a failed reply the lookup becomes an empty list rather than Nothing, so
                    ' AvailableCampaignStageLK and its filtering still get a list.
                    Me.CampaignStageLK = New List(Of LKCampaignStageViewModel)
                End If

                ' Both the filtered lookup and the CampaignStage display name are announced, so
                ' bound controls pick up the newly loaded stage names.
                Call Me.RaisePropertyChanged(NameOf(AvailableCampaignStageLK))
                Call Me.RaisePropertyChanged("CampaignStage_DisplayName")

            End If

            MyBase.LookupsLoaded = True
        End If

        Return True

    End Function


#End Region

#Region " Specialization that accepts Recipient as a GUID for SMS for future Contact feature "

#Region "Generating Contact Activity Models for Sending SMS from Messaging module"
    ''' <summary>
    ''' Resolves the message content in three stages before building the model. The first lookup
    ''' uses a fixed content type code and supplies the substitution tags and the starting content.
    ''' A ServiceType-specific template, when one exists, then overrides the content. Otherwise the
    ''' first template for MessageContentType overrides it. The substitution tags always come from
    ''' the first stage.
    ''' </summary>
    Public Overloads Async Function AddContactActivityViewModelAsync(ByVal UserID As Guid,
                                           ByVal FromEmail As String,
                                           ByVal ToEmailList As List(Of CommunicationInfoModel),
                                           ByVal CcEmailList As List(Of CommunicationInfoModel),
                                           ByVal BccEmailList As List(Of CommunicationInfoModel),
                                           ByVal Subject As String,
                                           ByVal MessageContentType As MessageContentTemplateModel.MessageContentTypeEnum,
                                           Optional ByVal ServiceType? As Guid = Nothing,
                                           Optional ByVal ScheduledDateTime? As Date = Nothing,
                                           Optional ByVal Attachments As List(Of ContactActivityAttachmentModel) = Nothing) As Task(Of ServerReplyContext)

        Dim EmailTemplateContent As String = ""
        Dim SubstitutionTags As String = ""

        'Fetch Template Content and Substitution Tags from MessageContentTemplateProxy
        Using MessageContentTemplateProxy As New MessageContentTemplateProxy(True, False)
            Dim ServerReply = Await MessageContentTemplateProxy.MessageContentTemplateLookupByMessageContentTypeAsync(100020)
            ' A failed first lookup, or one that returns no templates, ends the method with that
            ' reply, and no activity is built.
            If Not ServerReply.Success Then
                Return ServerReply.ToServerReplyContext
            Else

                If ServerReply.ModelList.Count = 0 Then
                    ' The error is recorded on the reply before it is converted, so the caller
                    ' receives it in the returned context.
                    ServerReply.SetError("AddContactActivityViewModel", "Message Content Template not Found", "")
                    Return ServerReply.ToServerReplyContext
                End If
                EmailTemplateContent = ServerReply.ModelList(0).MessageContentTemplate
                SubstitutionTags = ServerReply.ModelList(0).SubstitutionTags
            End If
        End Using

        Dim IsSMSContentPresentBasedOnSpecificService As Boolean = False

        ' For example, with ServiceType Nothing this stage is skipped and the flag stays False, so
        ' the MessageContentType lookup below decides the content.
        If ServiceType IsNot Nothing Then

            Using MessageContentTemplateProxy As New MessageContentTemplateProxy()
                Dim ServerReply = Await MessageContentTemplateProxy.MessageContentTemplateLookupByMessageContentTypeServiceTypeAsync(MessageContentType, ServiceType)
                If Not ServerReply.Success Then
                    Return ServerReply.ToServerReplyContext
                Else
                    ' When the service-specific lookup succeeds but is empty, the flag stays False
                    ' and the general lookup below still runs.
                    If ServerReply.ModelList.Count > 0 Then
                        'Select the first item as SMS content is unique with service type
                        EmailTemplateContent = ServerReply.ModelList(0).MessageContentTemplate

                        IsSMSContentPresentBasedOnSpecificService = True
                    End If
                End If

            End Using
        End If

        ' When this lookup is empty, the content from the first stage stays in place.
        If Not IsSMSContentPresentBasedOnSpecificService Then
            'Get the actual message content as per the UserCode instruction  (if it relates to SMS History)
            Using MessageContentTemplateProxy As New MessageContentTemplateProxy()
                Dim ServerReply = Await MessageContentTemplateProxy.MessageContentTemplateLookupByMessageContentTypeAsync(MessageContentType)

                If Not ServerReply.Success Then
                    Return ServerReply.ToServerReplyContext
                Else
                    If ServerReply.ModelList.Count > 0 Then
                        EmailTemplateContent = ServerReply.ModelList(0).MessageContentTemplate
                    End If
                End If

            End Using

        End If


        ' MessageContentType is passed to the model here, while the first-stage tags came from the
        ' fixed code lookup.
        Dim NewContactActivityModel = ContactActivityModel.CreateContactActivityModel(UserID, FromEmail, ToEmailList, CcEmailList, BccEmailList, Subject, MessageContentType, EmailTemplateContent, SubstitutionTags, ScheduledDateTime, Attachments)

        Dim ContactActivityViewModel = New Xperios.ViewModels.ContactActivityViewModel(Me, True, NewContactActivityModel, Nothing, False)

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Uses the same three-stage content resolution as the list-based overload, with two
    ''' differences. The first lookup uses MessageContentType itself, not a fixed code. The last
    ''' stage picks the first template with no ServiceType, rather than the first template returned.
    ''' </summary>
    Public Overloads Async Function AddContactActivityViewModelAsync(ByVal UserID As System.Guid,
                                           ByVal FromEmail As String,
                                           ByVal ToEmail As String,
                                           ByVal Subject As String,
                                           ByVal MessageContentType As MessageContentTemplateModel.MessageContentTypeEnum,
                                           ByVal ContactID As Guid,
                                           ByVal Recipient As Guid?,
                                           ByVal ServiceType As Guid?,
                                           ByVal SubstitutionValues As String,
                                           ByVal LinkType As Integer,
                                           ByVal LinkID As Guid?,
    Optional ByVal ScheduledDateTime? As Date = Nothing,
    Optional ByVal Attachments As List(Of ContactActivityAttachmentModel) = Nothing) As Task(Of ServerReplyContext)

        Dim EmailTemplateContent As String = ""
        Dim SubstitutionTags As String = ""

        'Fetch Template Content and Substitution Tags from MessageContentTemplateProxy
        Using MessageContentTemplateProxy As New MessageContentTemplateProxy(True, False)
            ' This lookup gives both the default content and the substitution tags; an empty
            ' result is an error, as in the other overload.
            Dim ServerReply = Await MessageContentTemplateProxy.MessageContentTemplateLookupByMessageContentTypeAsync(MessageContentType)
            If Not ServerReply.Success Then
                Return ServerReply.ToServerReplyContext
            Else
                If ServerReply.ModelList.Count = 0 Then
                    ServerReply.SetError("AddContactActivityViewModel", "Message Content Template not Found", "")
                    Return ServerReply.ToServerReplyContext
                End If
                EmailTemplateContent = ServerReply.ModelList(0).MessageContentTemplate
                SubstitutionTags = ServerReply.ModelList(0).SubstitutionTags
            End If
        End Using

        Dim IsSMSContentPresentBasedOnSpecificService As Boolean = False

        If ServiceType IsNot Nothing Then

            Using MessageContentTemplateProxy As New MessageContentTemplateProxy()
                ' A matching service-specific template replaces the content and sets the flag,
                ' which skips the general stage below.
                Dim ServerReply = Await MessageContentTemplateProxy.MessageContentTemplateLookupByMessageContentTypeServiceTypeAsync(MessageContentType, ServiceType)
                If Not ServerReply.Success Then
                    Return ServerReply.ToServerReplyContext
                Else
                    If ServerReply.ModelList.Count > 0 Then
                        'Select the first item as SMS content is unique with service type
                        EmailTemplateContent = ServerReply.ModelList(0).MessageContentTemplate

                        IsSMSContentPresentBasedOnSpecificService = True
                    End If
                End If

            End Using
        End If

        If Not IsSMSContentPresentBasedOnSpecificService Then
            'Get the actual message content as per the UserCode instruction  (if it relates to SMS History)
            Using MessageContentTemplateProxy As New MessageContentTemplateProxy()
                Dim ServerReply = Await MessageContentTemplateProxy.MessageContentTemplateLookupByMessageContentTypeAsync(MessageContentType)

                If Not ServerReply.Success Then
                    Return ServerReply.ToServerReplyContext
                Else
                    ' Only templates without a ServiceType qualify here. For example, a list that
                    ' holds only service-bound templates leaves the content from the first lookup
                    ' unchanged.
                    Dim LKMessageContentTemplateModel = (From x In ServerReply.ModelList
                                                         Where x.ServiceType Is Nothing).FirstOrDefault

                    If LKMessageContentTemplateModel IsNot Nothing Then
                        EmailTemplateContent = LKMessageContentTemplateModel.MessageContentTemplate
                    End If
                End If

            End Using

        End If


        ' The single-recipient factory receives the resolved content, the tags from the first
        ' lookup, and the caller's substitution values and link details.
        Dim AddContact = ContactActivityModel.CreateContactActivityModel(UserID, FromEmail, ToEmail, ContactID, Recipient, Subject, MessageContentType, EmailTemplateContent, SubstitutionTags, SubstitutionValues, LinkType, LinkID, ScheduledDateTime, Attachments)

        Dim ContactActivityViewModel = New Xperios.ViewModels.ContactActivityViewModel(Me, True, AddContact, Nothing, False)

        ' A new ServerReplyContext is returned once the view model has been constructed; only the
        ' template lookups above can make this method report a failure.
        Return New ServerReplyContext

    End Function
#End Region

#End Region



End Class
