' Wraps server calls for DLAdjustment records. The four list fetchers each turn one Guid into a
' "Name=value" parameter string and pass it, with a DLAdjustment route, to the inherited
' GetModelListAsync. The update methods send one model or a filtered list through the inherited
' UpdateModelAsync or UpdateModelListAsync. Only after a successful reply do they call
' AcceptAllChanges, so each model's local change tracking clears once the server has taken the
' changes.
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLAdjustmentProxy
  Inherits TortenixBaseProxy

#Region "Get.."

  ''' <summary>
  ''' The parameter string is "Name=value".
  ''' </summary>
  Public Async Function GetDLAdjustmentModelListBySubsidyAsync(Subsidy As Guid) As Task(Of ServerModelListReplyContext(Of DLAdjustmentModel))

    '  Get Reply

    Dim strParameters As String = String.Format("Subsidy={0}", Subsidy)
    ' String.Format writes the Guid in its default hyphenated form, so the server receives
    ' "Subsidy=" followed by 32 hex digits in dashed groups.
    Dim strUrl = "DLAdjustment/GetDLAdjustmentModelListBySubsidy"

    Return Await GetModelListAsync(Of DLAdjustmentModel)(strUrl, strParameters).ConfigureAwait(False)

  End Function

  Public Async Function GetDLAdjustmentModelListByCreatedByAsync(CreatedBy As Guid) As Task(Of ServerModelListReplyContext(Of DLAdjustmentModel))

    '  Get Reply

    Dim strParameters As String = String.Format("CreatedBy={0}", CreatedBy)
    Dim strUrl = "DLAdjustment/GetDLAdjustmentModelListByCreatedBy"

    Return Await GetModelListAsync(Of DLAdjustmentModel)(strUrl, strParameters).ConfigureAwait(False)

  End Function

  Public Async Function GetDLAdjustmentModelListByAuthorisedByAsync(AuthorisedBy As Guid) As Task(Of ServerModelListReplyContext(Of DLAdjustmentModel))

    '  Get Reply

    Dim strParameters As String = String.Format("AuthorisedBy={0}", AuthorisedBy)
    Dim strUrl = "DLAdjustment/GetDLAdjustmentModelListByAuthorisedBy"

    Return Await GetModelListAsync(Of DLAdjustmentModel)(strUrl, strParameters).ConfigureAwait(False)

  End Function

  Public Async Function GetDLAdjustmentModelListByVATCodeAsync(VATCode As Guid) As Task(Of ServerModelListReplyContext(Of DLAdjustmentModel))

    '  Get Reply

    Dim strParameters As String = String.Format("VATCode={0}", VATCode)
    Dim strUrl = "DLAdjustment/GetDLAdjustmentModelListByVATCode"

    Return Await GetModelListAsync(Of DLAdjustmentModel)(strUrl, strParameters).ConfigureAwait(False)

  End Function

#End Region

#Region "Update.."

  Public Async Function UpdateDLAdjustmentModelAsync(DLAdjustmentModel As DLAdjustmentModel) As Task(Of ServerReplyContext)

    '  Get Reply

    Dim oReply = Await UpdateModelAsync(Of DLAdjustmentModel)("DLAdjustment", DLAdjustmentModel).ConfigureAwait(False)

    ' Changes are accepted only on success, so after a failed update the model still reports its
    ' pending edits and can be sent again.
    If oReply.Success Then

      DLAdjustmentModel.AcceptAllChanges()

    End If

    Return oReply

  End Function

  Public Async Function UpdateDLAdjustmentModelListAsync(DLAdjustmentModels As List(Of DLAdjustmentModel)) As Task(Of ServerReplyContext)

    ' An empty list sends no request.
    If DLAdjustmentModels.Count > 0 Then

      ' Unchanged models are dropped. If none of the models has changes, the filtered list is
      ' empty but the request is still sent.
      Dim models As List(Of DLAdjustmentModel) = (From m In DLAdjustmentModels
                                 Where m.IsAddedOrModified() = True Or m.IsDeleted() = True).ToList()


      Dim oReply = Await UpdateModelListAsync(Of DLAdjustmentModel)("DLAdjustment", models).ConfigureAwait(False)

      If oReply.Success Then

        ' Only the models that were sent are marked as accepted. Unchanged ones in the caller's
        ' list are left as they are.
        For Each model In models

          model.AcceptAllChanges()


        Next

      End If

      Return oReply

    Else

      Return New ServerReplyContext

    End If

  End Function

#End Region

End Class
