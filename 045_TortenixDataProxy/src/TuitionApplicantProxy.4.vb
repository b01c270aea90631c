' Forwards requests about tuition applicants to the inherited base-proxy helpers, passing the
' UseMaster flag through unchanged. Reads send the applicant guid as a "TuitionApplicant=<guid>"
' command string and get the XML back as a string. Updates send models and accept their tracked
' changes only after a successful reply. The sync read validates the local table before fetching a
' page of records.
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class TuitionApplicantProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' The guid goes in by its ToString text, so the server sees its standard hyphenated form.
    ''' </summary>
    Public Async Function GetTuitionApplicantAdditionalInformationXMLAsync(TuitionApplicant As System.Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim cmd As String = "TuitionApplicant=" & TuitionApplicant.ToString
        Return Await Me.GetObjectAsync(Of String)("TuitionApplicant/GetTuitionApplicantAdditionalInformationXMLAsync", cmd, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetTuitionApplicantHireInformationXMLAsync(TuitionApplicant As System.Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim cmd As String = "TuitionApplicant=" & TuitionApplicant.ToString
        Return Await Me.GetObjectAsync(Of String)("TuitionApplicant/GetTuitionApplicantHireInformationXMLAsync", cmd, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Changes are accepted only on success, so a failed update leaves the model still marked as
    ''' changed for a later retry.
    ''' </summary>
    Public Async Function UpdateTuitionApplicantAsync(TuitionApplicantModel As TuitionApplicantModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim cmd As ServerReplyContext = Await Me.UpdateAsync("TuitionApplicant", TuitionApplicantModel, UseMaster).ConfigureAwait(False)
        If cmd.Success = True Then TuitionApplicantModel.AcceptAllChanges()
        Return cmd
    End Function
    Public Async Function UpdateTuitionApplicantListAsync(TuitionApplicantModels As List(Of TuitionApplicantModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If TuitionApplicantModels.Count > 0 Then
            ' Only added, modified or deleted models are sent; for example, five models with two
            ' modified and one deleted send three. A non-empty list with no changes still calls
            ' UpdateListAsync with an empty list.
            Dim cmds As List(Of TuitionApplicantModel) = TuitionApplicantModels.Where(Function(m As TuitionApplicantModel) m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
            Dim cmd As ServerReplyContext = Await Me.UpdateListAsync("TuitionApplicant", cmds, UseMaster).ConfigureAwait(False)
            If cmd.Success = True Then
                ' Only the models that were sent are reset; unchanged ones were never touched.
                For Each model As TuitionApplicantModel In cmds
                    model.AcceptAllChanges()
                Next
            End If
            Return cmd
        End If
        ' An empty input list makes no server call and returns a default reply.
        Return New ServerReplyContext
    End Function
    Public Async Function GetTuitionApplicantToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncTuitionApplicantModel))
        Dim validate As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        If validate.Success = True Then
            ' The Boolean from the validation reply is passed on to GetToSyncAsync together with
            ' the paging values.
            Return Await Me.GetToSyncAsync(Of syncTuitionApplicantModel)("TuitionApplicant", validate.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        End If
        Dim cmd As New ServerLKModelListReplyContext(Of syncTuitionApplicantModel)
        ' On failed validation, its error context is copied into an empty list reply with a blank
        ' message.
        cmd.SetError(validate.ErrorContext, "")
        Return cmd
    End Function
    Public Async Function UpdateTuitionApplicantToSyncAsync(RecordInSync As Boolean, syncTuitionApplicantModel As syncTuitionApplicantModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        ' The single model is wrapped in a one-element list, so single and batch sync updates
        ' share the list method.
        Return Await UpdateTuitionApplicantListToSyncAsync(RecordInSync, New List(Of syncTuitionApplicantModel) From {syncTuitionApplicantModel}, UseMasterDatabase)
    End Function
End Class
