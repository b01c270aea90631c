' Handles the commands of an event record card: two commands switch between the income and
' delegate analysis charts, one builds a mail message addressed to the debtors of the selected
' delegates, and any other command goes first to the base card and then to the delegate
' collection. SendMail reports progress while it loads each selected delegate's debtor and adds
' recipients. Before an update, the delegate collection's stages are incremented.
Imports Zendevio.Core.Models
Imports Zendevio.Core.DataProxy
Imports Zendevio.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports System.Data.SqlClient

Partial Public Class EventViewModel

    Inherits RecordCardBaseViewModel(Of Tortenix.Xperios.Models.EventModel)


    Public Overrides Async Function ProcessCommandAsync(Param As String) As Task(Of CommandReplyContext)

        Select Case Param

            Case "SendMail"
                Await SendMail()
                Return New CommandReplyContext(True)

            Case "DelegateChart"

                ' The two chart flags are always set to opposite values, so only one chart shows
                ' at a time.
                Me.ShowIncomeAnalysisChart = False
                Me.ShowDelegateAnalysisChart = True
                Return New CommandReplyContext(True)

            Case "IncomeChart"

                Me.ShowIncomeAnalysisChart = True
                Me.ShowDelegateAnalysisChart = False
                Return New CommandReplyContext(True)

            Case Else

                ' The base card gets the first chance at an unknown command; the delegate
                ' collection only sees commands the base did not process.
                Dim c1 = Await MyBase.ProcessCommandAsync(Param)

                If c1.CommandProcessed Then Return c1

                ' On success the view returns to the income chart and the toolbar is refreshed;
                ' otherwise an unprocessed reply is returned.
                Dim res = Await Me.EventDelegateViewModelCollection.ProcessActivityCommandAsync(Param, ServiceType_ServiceTypeLK.LKServiceTypeModel, EventDsc)

                If res Then

                    Me.ShowIncomeAnalysisChart = True
                    Me.ShowDelegateAnalysisChart = False
                    RefreshToolBar()

                    Return New CommandReplyContext(True)

                Else

                    Return New CommandReplyContext(False)

                End If

        End Select

    End Function


    Public Async Function SendMail() As Task

        ' The sender falls back in order: service type address, then configuration address, then
        ' the current user's contact email. For example, with both first addresses blank, the
        ' user's email is used.
        Dim fromMail = IIf(ServiceType_ServiceTypeLK.FromEmail = "", IIf(EnsembleViewModel.CurrentConfiguration.FromEmail = "", EnsembleViewModel.CurrentUser.ContactModel.Email, EnsembleViewModel.CurrentConfiguration.FromEmail), ServiceType_ServiceTypeLK.FromEmail)
        ' The reply address falls back only to the configuration, with no further fallback.
        Dim replyMail = IIf(ServiceType_ServiceTypeLK.ReplyEmail = "", EnsembleViewModel.CurrentConfiguration.ReplyEmail, ServiceType_ServiceTypeLK.ReplyEmail)

        Dim newMsg As New MailViewModel With {.FromEmail = fromMail,
                                              .ReplyEmail = replyMail}

        ' The progress total is twice the selection count because both loops step once per
        ' delegate, so three selected delegates give a total of six.
        Using prg As New UnitOfScreenUpdate(Me, "Prepare Mail", Me.EventDelegateViewModelCollection.SelectedViewModelList.Count * 2, 100)

            ' One selected delegate, or none, uses Normal mode.
            If Me.EventDelegateViewModelCollection.SelectedViewModelList.Count > 1 Then

                newMsg.RecipientMode = MailViewModel.RecipientModeEnum.List

            Else

                newMsg.RecipientMode = MailViewModel.RecipientModeEnum.Normal

            End If

            For Each rl As EventDelegateViewModel In Me.EventDelegateViewModelCollection.SelectedViewModelList

                Await rl.LoadDebtorAsync

                Await prg.IncrementProgressAsync(1)

            Next

            ' Recipients are added in debtor last-name order.
            For Each rl As EventDelegateViewModel In Me.EventDelegateViewModelCollection.SelectedViewModelList.OrderBy(Function(x As Object) x.Debtor_LastName)


                Await rl.LoadDebtorAsync

                newMsg.MailRecipients.Add(New CommunicationInfo With {.ContactID = rl.Debtor,
                                                                      .Email = rl.Debtor_Email,
                                                                      .Individual = True,
                                                                      .Title = rl.Debtor_Title,
                                                                      .FirstName = rl.Debtor_FirstName,
                                                                      .ContactName = rl.Debtor_LastName,
                                                                      .Mobile = rl.Debtor_Mobile1,
                                                                      .IsSelected = True})

                Await prg.IncrementProgressAsync(1)

            Next

        End Using

        ' The finished message is handed to the view loader after the progress scope has closed.
        CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).SendMail(newMsg)

    End Function


    Public Overrides Async Function BeforeUpdateUserCode() As Task(Of ServerReplyContext)

        If Me.EventDelegateViewModelCollection IsNot Nothing Then Me.EventDelegateViewModelCollection.IncrementUpdatePupilActivityStages()

        ' An empty reply is returned, so nothing here blocks the update.
        Return Await Task.Run(Function() New ServerReplyContext)

    End Function

End Class
