Imports System.Collections.Concurrent
Imports System.Collections.ObjectModel
Imports System.Runtime.InteropServices
Imports System.Text.Json.Serialization
Imports System.Threading
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PupilActivityViewModelCollection
        Dim ReplyContext As CommandReplyContext
        ' A non-null Param that is not a CommandParameterModel makes the CType below throw, so
        ' only a null Param gets the missing-parameter reply.
        Dim CommandParameter As CommandParameterModel = Nothing

        'Prepare the return value
        ReplyContext = New CommandReplyContext(Param)
        'Get the command payload
        If Not Param Is Nothing Then CommandParameter = CType(Param, CommandParameterModel)

        'If it is empty then
        If CommandParameter Is Nothing Then
            'Set command response
            ReplyContext.Success = False
            ' This reply skips the success block below, so the token is not cancelled and the
            ' filter is not saved.
            ReplyContext.Response = ViewModelResources.GetMissingParameter()
        Else
            ' There is no Case Else, so an unknown command leaves Success as the reply context
            ' was constructed.
            Select Case CommandParameter.Command
                ' Refresh replaces CancelToken. A successful command then cancels it below, so
                ' each refresh's token lives only for that one call.
                Case ListBaseViewModelCollection(Of ActivityViewModel).RefreshCommand
                    'Prepare a new cancellation token 
                    CancelToken = New CancellationTokenSource()
                    'Reload all activity information
                    ReplyContext.Success = ProcessReloadActivities(CancelToken.Token)
                    'Prepare the response
                    ReplyContext.Response = ViewModelResources.CommandSuccess
                    'Check for change in filter and update flag
                    CheckFilter()
                    'Update user info
                    ReplyContext.Success = ReplyContext.Success AndAlso ProcessSetCurrentFilter(CommandParameter)
                ' This uses the token from the latest refresh and creates no new source.
                Case PrepareBulkSMSCommand
                    'Prepare the response
                    ReplyContext.Success = PrepareBulkSMS(CommunicationsViewModel.CommunicationModeEnum.SMS, CancelToken.Token)
                    'Set command response
                    ReplyContext.Success = ReplyContext.Success AndAlso SetChanged()
                ' AndAlso skips SetChanged when the title update fails, so a failed update is
                ' never marked as changed.
                Case CommandParameterModel.UpDateTitle
                    'Prepare the response
                    ReplyContext.Success = UpdateCollectionTitle(CommandParameter)
                    'Set command response
                    ReplyContext.Success = ReplyContext.Success AndAlso SetChanged()
                ' These commands report success without doing anything, so the cleanup and
                ' filter save below still run for them.
                Case PrepareCommunicationCommand
                    'Ingore this
                    ReplyContext.Success = True
                Case PrintCommand
                    'Ingore this
                    ReplyContext.Success = True
                ' The result of SetReport alone decides success here.
                Case ExportExcelCommand
                    'We need to export the collection
                    ReplyContext.Success = AttachmentHelper.SetReport(Me, CommandParameter, ReplyContext.Response)
                Case CommandParameterModel.UpdateActivityOutcome
                    'Update user info
                    ReplyContext.Success = ProcessActivityOutcome(CommandParameter)
                Case UpDateResources
                    'Update user info
                    ReplyContext.Success = Await ProcessResources(CommandParameter)
                    ' CalculatePosition runs even when ProcessResources fails.
                    Await CalculatePosition(ActivityTime)

            End Select
            'Check success
            If ReplyContext.Success Then
                'Clean up
                CancelToken?.Cancel()
                'Save current filter?
                If CheckFilter() Then
                    ' The filter is saved only after a successful command that CheckFilter
                    ' reports as changed, and the save result is ignored.
                    Call ProcessSaveCurrentFilter(CommandParameter)
                End If
            End If

        End If

        'Return what ever we have
        Return ReplyContext

End Class
