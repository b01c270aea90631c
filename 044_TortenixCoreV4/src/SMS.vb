' Sends one text message to a list of numbers in a single queued call, then ties each returned
' result back to the caller's request by its local message ID. The summary goes into ResultString.
' Unless a failure reports a shortage of SMS credits, the results are written to the SMS usage log
' and as contact activities. True means the batch was handed over, even if some messages failed.
' False means a credit shortage or an exception, with ResultString holding the reason.
Imports Tortenix.Manager.DataObject
Imports Tortenix.Manager.DataProxy
Imports Tortenix.Connector

Public Class SMS

    ''' <summary>
    ''' Set into ResultString as the summary for a batch that was handed over, depending on whether
    ''' any result failed.
    ''' </summary>
    Public Const ALL_SUCCEEDED_MESSAGE As String = "All SMS messages were successfully sent."
    Public Const SOME_FAILED_MESSAGE As String = "One or more SMS messages failed. Check the SMS Usage Log for details."

    ''' <summary>
    ''' One recipient of a batch. LocalMessageId is chosen by the caller and links the request to
    ''' its result, so it must be unique within a batch.
    ''' </summary>
    Public Structure SendSMSStruct
        Public OriginatingContactID? As Guid
        Public RecipientID As Guid
        Public TelNo As String
        Public LocalMessageId As Guid
    End Structure

    Public Shared Function SendSMS(SendSMSStructs As List(Of SMS.SendSMSStruct), TextMessage As String, ReplyEmail As String, ByRef ResultString As String) As Boolean
        Try
            Dim uiCustomerNo As String = ""
            Dim listSMSResults As New List(Of dtoSMSResult)

            ' Maps each LocalMessageId to its number. Add throws on a repeated ID, which the catch
            ' turns into a False return.
            Dim dictTelNoLookup As New Dictionary(Of Guid, String)

            ' The loop variable is a copy of the structure, so removing spaces changes only the
            ' number put into the lookup. The list keeps the original, which is why the number is
            ' stripped again when results are matched.
            For Each curSMSStruct In SendSMSStructs
                '// Remove all spaces from the number
                curSMSStruct.TelNo = curSMSStruct.TelNo.Replace(" ", "")

                dictTelNoLookup.Add(curSMSStruct.LocalMessageId, curSMSStruct.TelNo)
            Next

            '// Send the text message(s)...
            Using oParSMS As New TortenixSMS
                listSMSResults = oParSMS.QueueMultipleSMSWithReplyEmail(ConnectorSharedData.curConnection.TortenixCustomerNo,
                                                                        dictTelNoLookup,
                                                                        TextMessage,
                                                                        ReplyEmail)
            End Using

            ' boolFailAllHaveSameReason becomes True as soon as any failure starts with the
            ' credit-shortage text, whatever the other results say.
            Dim boolAnyFailed As Boolean = False
            Dim boolFailAllHaveSameReason As Boolean = False

            For Each curSMSResult In listSMSResults
                If Not curSMSResult.Success Then
                    boolAnyFailed = True
                    If curSMSResult.ErrorMessage.StartsWith("Not enough SMS Credits Available") Then
                        boolFailAllHaveSameReason = True
                    End If
                End If
                ' A linear search per result, so n requests with n results take up to n×n
                ' comparisons.
                For Each curSendSMSStruct In SendSMSStructs
                    If curSendSMSStruct.LocalMessageId = curSMSResult.LocalMessageID Then
                        curSMSResult.OriginatingContactID = curSendSMSStruct.OriginatingContactID
                        curSMSResult.RecipientID = curSendSMSStruct.RecipientID
                        curSMSResult.TelNo = curSendSMSStruct.TelNo.Replace(" ", "")
                        Exit For
                    End If

                Next
            Next

            If boolAnyFailed Then
                ResultString = SOME_FAILED_MESSAGE
            Else
                ResultString = ALL_SUCCEEDED_MESSAGE
            End If

            ' On a credit shortage nothing is logged, and the summary is replaced by the first
            ' result's own error message.
            If boolFailAllHaveSameReason = False Then
                ' Log That these Texts Have Been Sent
                If Common.Product IsNot Nothing Then
                    Dim ConnCtx = Common.ConnectionKey
                    Dim oSMSLog As New SMSLog(ConnCtx)
                    oSMSLog.LogSMS(listSMSResults, TextMessage)

                    '// We also need to log them under the Activities
                    Dim oContactAct As New ContactActivity(ConnCtx)
                    For Each curSMSResult In listSMSResults
                        ' Only results with an originating contact get an activity entry, while
                        ' every result goes into the usage log above.
                        If curSMSResult.OriginatingContactID.HasValue Then
                            oContactAct.LogContactActivity(curSMSResult.OriginatingContactID.Value, curSMSResult.RecipientID, "", "", "", "Text", TextMessage, Nothing, Nothing, ContactActivityTypeEnum.SMS)
                        End If
                    Next
                End If
            Else
                ResultString = listSMSResults(0).ErrorMessage
                Return False
            End If
            Return True
        Catch ex As Exception
            ResultString = "Message Failed to be Sent - " & ex.Message
            Return False
        End Try
    End Function
    Public Sub New()

    End Sub

End Class
