' Builds an outgoing mail for the group members currently selected in the member collection and
' hands it to a view loader to display. Sender and reply addresses are chosen with fallbacks, from
' the service type, then the current configuration, then (for the sender only) the current user's
' contact email. Debtor data is loaded for each selected member in a first pass. A second pass,
' sorted by last name, adds one selected recipient per member, with progress reported across both
' passes.
Imports System.Threading.Tasks
Imports paraCore = Tortenix.Core
Imports paraCoreViewModels = Tortenix.Core.ViewModels
Imports paraDataProxy = Tortenix.DataProxy
Imports parahelper = Tortenix.Core.ViewModels.Helper
Imports paraModels = Tortenix.Models
Partial Public Class GroupViewModel
    Inherits RecordCardBaseViewModel(Of paraModels.GroupModel)

#Region " Native Enums "

    Public Enum vmGroupListLookupEnum
        Subject
        LeaveReason
        Remission
        Bursary
    End Enum

    ''' <summary>
    ''' Members take the values 0 to 4 in declaration order, so their order must match the tab order
    ''' they index.
    ''' </summary>
    Private Enum TabIndexEnum As Integer
        tabDetail
        tabApplicants
        tabInstructions
        tabCatalogue
        tabStatistics
    End Enum

#End Region 'Native Enums

#Region " Send Mail "


    Private Async Function SendMail() As Task

        Dim crDefaultFromEmail As String
        Dim crDefaultReplyEmail As String
        ' The service type's sender wins when non-empty, otherwise the configuration's, otherwise
        ' the current user's contact email.
        crDefaultFromEmail = paraCore.CoreFunctions.IIf(Me.ServiceType_ServiceTypeLK.FromEmail = "",
                                            paraCore.CoreFunctions.IIf(EnsembleViewModel.CurrentConfiguration.FromEmail = "",
                                                            EnsembleViewModel.CurrentUser.ContactModel.Email,
                                                            EnsembleViewModel.CurrentConfiguration.FromEmail),
                                            Me.ServiceType_ServiceTypeLK.FromEmail)
        ' The reply address has only two levels, with no fallback to the user's own email.
        crDefaultReplyEmail = paraCore.CoreFunctions.IIf(Me.ServiceType_ServiceTypeLK.ReplyEmail = "",
                                                EnsembleViewModel.CurrentConfiguration.ReplyEmail,
                                                Me.ServiceType_ServiceTypeLK.ReplyEmail)

        'Prepare Mail                
        Dim crMailVM As MailViewModel
        With Me
            crMailVM = New MailViewModel With {
                .FromEmail = crDefaultFromEmail,
                .ReplyEmail = crDefaultReplyEmail
            }
            ' The progress total is twice the selection count because each of the two passes below
            ' advances it by one per member, so three selected members give six steps.
            Using crUnitOfScreenUpdate As New UnitOfScreenUpdate(Me.ParentRecordCardViewModel, "Prepare Mail", .GroupMemberViewModelCollection.SelectedViewModelList.Count * 2, 100)
                ' Only two or more selected members switch to list mode; one or zero stay in
                ' normal mode.
                If .GroupMemberViewModelCollection.SelectedViewModelList.Count > 1 Then
                    crMailVM.RecipientMode = MailViewModel.RecipientModeEnum.List
                Else
                    crMailVM.RecipientMode = MailViewModel.RecipientModeEnum.Normal
                End If
                'Load Recipient information
                For Each crDebtorVM As Object In .GroupMemberViewModelCollection.SelectedViewModelList
                    ' The member is typed as Object, so LoadDebtorAsync and the Debtor_ members
                    ' are bound at run time.
                    Await crDebtorVM.LoadDebtorAsync
                    Await crUnitOfScreenUpdate.IncrementProgressAsync(1)
                Next
                'Prepare Recipient information
                For Each crDebtorVM As Object In .GroupMemberViewModelCollection.SelectedViewModelList.OrderBy(Function(x As Object) x.Debtor_LastName)
                    Await crDebtorVM.LoadDebtorAsync
                    crMailVM.MailRecipients.Add(
                        New paraModels.CommunicationInfo With {
                            .ContactID = crDebtorVM.Debtor,
                            .Email = crDebtorVM.Debtor_Email,
                            .Individual = True,
                            .Title = crDebtorVM.Debtor_Title,
                            .FirstName = crDebtorVM.Debtor_FirstName,
                            .ContactName = crDebtorVM.Debtor_LastName,
                            .Mobile = crDebtorVM.Debtor_Mobile1,
                            .IsSelected = True
                        }
                    )
                    Await crUnitOfScreenUpdate.IncrementProgressAsync(1)
                Next
            End Using
        End With
        'Request mail writing
        With CType(paraCoreViewModels.Bootstrapper.Resolve(GetType(paraCoreViewModels.IViewLoader)), paraCoreViewModels.IViewLoader)
            ' The view loader is resolved from the bootstrapper and receives the finished mail
            ' model only after both passes complete and the progress scope is disposed.
            .SendMail(crMailVM)
        End With
    End Function

#End Region 'Send Mail

End Class 'GroupViewModel
