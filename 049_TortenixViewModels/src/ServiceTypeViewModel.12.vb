' Saves a service-type record card and keeps a shared lookup list and a sync store in step with
' it. Save validates the card, runs the before-update hook and sends the item model through
' ServiceTypeProxy. It then runs the after-update hook and passes the same proxy to UpdateLKData,
' along with the console's lookup collection when that collection holds service types. For added
' or modified items, UpdateLKData pushes a sync model built from the card and re-reads the lookup
' item into the list. For deleted items, it removes the list entry and sends a sync delete.
' GetLookupItem loads the card's lookup view model once and then loads its lookups.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class ServiceTypeViewModel
    Inherits RecordCardBaseViewModel(Of ServiceTypeModel)
#Region "Override CRUD"

#Region "Fechers"
    ''' <summary>
    ''' The server is called only while LKViewModel is Nothing; once it is set, each call returns a
    ''' new ServerReplyContext without a fetch. After a failed fetch LKViewModel stays Nothing, so
    ''' the next call tries again, and LoadLookups runs only after a successful fetch.
    ''' </summary>
    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        If IsNothing(LKViewModel) Then

            Using oDataProxy As New ServiceTypeProxy
                Dim replyLK = Await oDataProxy.ServiceTypeLookupItemAsync(ID, False)
                If replyLK.Success Then
                    LKViewModel = New LKServiceTypeViewModel With {.LKServiceTypeModel = replyLK.Model}
                    Await LoadLookups()
                End If
                ' The proxy's reply is returned whether or not it succeeded, so the caller sees
                ' the server's outcome.
                Return replyLK
            End Using
        Else
            Return New ServerReplyContext
        End If
    End Function
#End Region

#Region "Save"
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' Each stage runs only if the previous reply succeeded, and oReply is overwritten at each
        ' stage. The returned reply is therefore from the first stage that failed, or from the
        ' last stage that ran.
        Dim oReply As ServerReplyContext = Me.OKToSave()
        If oReply.Success Then
            ' The screen update started here is closed by EndScreenUpdate after the nested stages,
            ' whether they succeed or fail.
            StartScreenUpdate("Updating " & Me.DisplayName, 0)
            oReply = Await Me.BeforeUpdateUserCode()
            If oReply.Success Then
                Dim oDataProxy As New DataProxy.ServiceTypeProxy
                ' If the model has no pending add, change or delete, nothing is sent. oReply then
                ' keeps the successful reply from BeforeUpdateUserCode.
                If Me.ItemModel.IsAddedOrModifiedOrDeleted Then
                    Me.UpdateStages += 1
                    oReply = Await oDataProxy.UpdateServiceTypeAsync(Me.ItemModel, False)
                    Me.UpdateProgress += 1
                    If oReply.Success Then
                        Dim oLKVM As LKServiceTypeViewModelCollection = Nothing
                        ' The console's shared collection is used only when it currently holds
                        ' service-type lookups. Otherwise oLKVM stays Nothing and UpdateLKData
                        ' leaves the list alone.
                        If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKServiceTypeViewModelCollection Then
                            oLKVM = EnsembleViewModel.ConsoleViewModel _
                                .CollectionDisplayContainerViewModel _
                                .LKViewModelCollection
                        End If
                        oReply = Await AfterUpdateUserCode()
                        If oReply.Success Then
                            ' The steps run in this order for a reason. UpdateLKData branches on
                            ' WasAddedOrModified and WasDeleted of this same model, so it must run
                            ' before AcceptAllChanges. The lookup list is refreshed only after
                            ' UpdateLKData has changed its entries.
                            Me.Modified = False
                            Await Me.UpdateLKData(oDataProxy, oLKVM)
                            If Not (oLKVM Is Nothing) Then
                                oLKVM.RefreshLookupList()
                            End If
                            ' Bindings to LKViewModel are told to re-read it after the lookup data
                            ' has changed.
                            RaisePropertyChanged("LKViewModel")
                            Me.ItemModel.AcceptAllChanges()
                        End If
                    End If
                End If
            End If
            EndScreenUpdate()
        End If
        Return oReply
    End Function

    ''' <summary>
    ''' The collection argument may be Nothing. In that case only the sync calls are made and no
    ''' lookup entry is touched.
    ''' </summary>
    Public Async Function UpdateLKData(ServiceTypeProxy As DataProxy.ServiceTypeProxy, LKServiceTypeViewModelCollection As LKServiceTypeViewModelCollection) As Task
        If Me.ItemModel.WasAddedOrModified Then
            ' The sync model is filled from the view model's own properties, not read directly
            ' from ItemModel.
            Dim syncServiceTypeModel As New syncServiceTypeModel
            With syncServiceTypeModel
                .ServiceType = Me.ServiceType
                .ServiceTypeDsc = Me.ServiceTypeDsc
                .ServiceTypeCategory = Me.ServiceTypeCategory.Value
                .Department = Me.Department
                .TermsAndConditionsURL = Me.TermsAndConditionsURL
                .TermsAndConditions = Me.TermsAndConditions
                .FromEmail = Me.FromEmail
                .ReplyEmail = Me.ReplyEmail
                .EnquiryTelNo = Me.EnquiryTelNo
                .OfferDiscountCodes = Me.OfferDiscountCodes
                .OfferBursary = Me.OfferBursary
                .Require2ndContact = Me.Require2ndContact
                .EmailTemplateApplicationSuccess = Me.EmailTemplateApplicationSuccess
                .EmailTemplateWelcomeMessage = Me.EmailTemplateWelcomeMessage
                .EmailTemplateWithdrawalProcessed = Me.EmailTemplateWithdrawalProcessed
                .EmailTemplateApplicationAccepted = Me.EmailTemplateApplicationAccepted
                .EmailTemplateApplicationForApprovalSucesss = Me.EmailTemplateApplicationForApprovalSucesss
                .EmailTemplateApplicationRejected = Me.EmailTemplateApplicationRejected
                .EmailTemplateWaitingList = Me.EmailTemplateWaitingList
                .EmailTemplateWaitingListInvitation = Me.EmailTemplateWaitingListInvitation
                .EmailTemplateStudyOffer = Me.EmailTemplateStudyOffer
                .EmailTemplateStudyAccepted = Me.EmailTemplateStudyAccepted
                .DaysEvaluationOffersOpen = Me.DaysEvaluationOffersOpen
                .DaysWaitingListInvitesOpen = Me.DaysWaitingListInvitesOpen
                .InviteOpenPeriodText = Me.InviteOpenPeriodText
                .Manager = Me.Manager
                .AssistantManager = Me.AssistantManager
                .BookingType = Me.BookingType.Value
                .RequestMedicalNotes = Me.RequestMedicalNotes
                .RequestSpecialAccess = Me.RequestSpecialAccess

                .RequestPupilConsents = Me.RequestPupilConsents
                .RequestShareInfo = Me.RequestShareInfo
                .RequestEthnicity = Me.RequestEthnicity
                .RequestFSM = Me.RequestFSM
                .RequestLAC = Me.RequestLAC
                .RequestSEN = Me.RequestSEN
                .RequestPupilSchool = Me.RequestPupilSchool
                .RequestHasBeenInCare = Me.RequestHasBeenInCare
                .RequestIsCarer = Me.RequestIsCarer
                .RequestInterest = Me.RequestInterest
                .RequestNationality = Me.RequestNationality
                .DelegateType1 = Me.DelegateType1
                .DelegateType2 = Me.DelegateType2
                .DelegateType3 = Me.DelegateType3
                .DelegateType4 = Me.DelegateType4
                .Archive = Me.Archive
            End With

            Await ServiceTypeProxy.UpdateServiceTypeToSyncAsync(True, syncServiceTypeModel, False)
            If Not IsNothing(LKServiceTypeViewModelCollection) Then
                ' The lookup item is re-read from the server by ServiceType after the sync push,
                ' so the list holds the server's copy rather than one built locally.
                Dim getLKModelreply As ServerLKModelReplyContext(Of LKServiceTypeModel) = Await ServiceTypeProxy.ServiceTypeLookupItemAsync(Me.ServiceType, False)
                If getLKModelreply.Success Then
                    If Not IsNothing(getLKModelreply.Model) Then
                        Dim oLKServiceTypeModel As LKServiceTypeModel = getLKModelreply.Model
                        ' A newly added record gets a new entry appended to vmLK. For an existing
                        ' record, the entry whose ID matches ServiceType has its model replaced in
                        ' place. If no entry matches, or vmLK is Nothing, the list is left
                        ' unchanged.
                        If Me.ItemModel.WasAdded Then
                            If Not LKServiceTypeViewModelCollection.vmLK Is Nothing Then
                                LKServiceTypeViewModelCollection.vmLK.Add(New LKServiceTypeViewModel With {
                                                                      .LKServiceTypeModel = oLKServiceTypeModel})
                            End If
                        ElseIf LKServiceTypeViewModelCollection.vmLK IsNot Nothing Then
                            Dim lkvm As LKServiceTypeViewModel = LKServiceTypeViewModelCollection.vmLK.Where(Function(x) x.ID = Me.ItemModel.ServiceType).FirstOrDefault
                            If Not IsNothing(lkvm) Then
                                lkvm.LKServiceTypeModel = oLKServiceTypeModel
                            End If
                        End If

                    End If
                End If
            End If
        ElseIf Me.ItemModel.WasDeleted Then

            ' For a delete, the matching lookup entry is removed first, but only when the
            ' collection and its list exist and an entry matches. The sync delete is then sent by
            ' ServiceType whether or not an entry was found.
            Dim oLKSCRVM As LKServiceTypeViewModel = Nothing
            If Not IsNothing(LKServiceTypeViewModelCollection) AndAlso Not IsNothing(LKServiceTypeViewModelCollection.vmLK) Then
                oLKSCRVM = LKServiceTypeViewModelCollection.vmLK.Where(Function(x) x.ID = Me.ItemModel.ServiceType).FirstOrDefault
                If Not IsNothing(oLKSCRVM) Then
                    Dim lk As LKServiceTypeModel = oLKSCRVM.LKServiceTypeModel
                    LKServiceTypeViewModelCollection.vmLK.Remove(oLKSCRVM)
                End If

            End If

            Await ServiceTypeProxy.DeleteServiceTypeToSyncAsync(True, Me.ServiceType, False)

        End If


    End Function
#End Region

#End Region

End Class
