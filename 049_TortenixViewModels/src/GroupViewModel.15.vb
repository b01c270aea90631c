' Runs the group record's follow-up work after a save, dispatches its commands, and loads or
' stores its image as a blob. AfterUpdateUserCode runs three steps in order: updating the members,
' saving the media, then the narrator. Each step runs only if the one before it succeeded.
' Commands go first to "SendMail", then to the base handler, and last to the member collection's
' activity handler. The image blob is addressed by customer number, the "Media/Group" folder and
' the group ID.
#Region " Option Statements "

Option Explicit On
Option Strict On
Option Infer Off

#End Region

#Region " Imports "

Imports System.Threading.Tasks

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

#End Region

Partial Public Class GroupViewModel
  Inherits RecordCardBaseViewModel(Of GroupModel)

#Region " Constructors "

#End Region

#Region " Properties "

#End Region

#Region " Methods "
  Public Overrides Async Function AfterUpdateUserCode() As Task(Of ServerReplyContext)

    ' When there is no member collection, this new reply stands in for the member step, so the
    ' Success check below reads its default state.
    Dim Rdc As New ServerReplyContext

    ' Update Group Member Collection
    If Me.GroupMemberViewModelCollection IsNot Nothing Then
      Rdc = Await Me.GroupMemberViewModelCollection.UpdateMembersAsync
    End If

    ' Each step is gated on the previous reply, so the first failing reply is returned and the
    ' later steps are skipped.
    If Rdc.Success Then
      ' Save Media
      Rdc = Await Me.UpdateMediaData
    End If

    ' Update Narrator
    If Rdc.Success Then
      Rdc = Await Me.UpdateNarrator
    End If

    Return Rdc

  End Function

  Public Overrides Async Function ProcessCommandAsync(ByVal Param As String) As Task(Of CommandReplyContext)

    Dim Key As String = Param
    Dim Crp As CommandReplyContext

    ' Only "SendMail" is handled here, and it always reports the command as processed.
    Select Case Key
      Case "SendMail"
        Await Me.SendMail()
        Return New CommandReplyContext(True)
      Case Else
        ' Only a key that the base claims returns at this point; any other key falls through to
        ' the member activity handler.
        Crp = Await Me.ProcessNarrationCommandAsync(Param)
        If Crp.CommandProcessed Then
          Return Crp
        End If
    End Select

    ' The members receive the group's service type model and description; the toolbar is refreshed
    ' only when they claim the command.
    If Me.GroupMemberViewModelCollection IsNot Nothing AndAlso Await Me.GroupMemberViewModelCollection.ProcessActivityCommandAsync(Param, Me.ServiceType_ServiceTypeLK.LKServiceTypeModel, Me.GroupDsc) Then
      Me.RefreshToolBar()
      Return New CommandReplyContext(True)
    End If

    ' A key that none of the three handlers claimed is reported as not processed.
    Return New CommandReplyContext(False)

  End Function

#Region " Media Handlers "

  Private Async Function GetMediaData() As Task
    ' Get Image Data
    If Me.ImageExists Then
      Dim Rsp As ServerObjectReplyContext(Of Byte())
      Dim PrxAbm As New AzureBlobManagerProxy
      ' This is the same blob address that UpdateMediaData writes to or deletes.
      Rsp = Await PrxAbm.ReadByteArrayAsync(Tortenix.Xperios.Core.DataEnums.AzureStoreAccountEnum.Ensemble,
                                            EnsembleViewModel.CurrentCustomer.CustomerNo,
                                            "Media/Group",
                                            Me.ID.ToString)
      If Rsp.Success Then
        Me.MediaData = Rsp.ReplyObject
      Else
        ' On a failed read, the error is shown and MediaData keeps its earlier value, yet the
        ' flags below are still reset.
        BaseViewModel.DisplayErrorMessage("Get Media Data", Rsp.ErrorContext, Nothing)
      End If
    Else
      Me.MediaData = Nothing
    End If
    ' Clearing the change flags here keeps the load itself from counting as an edit that would
    ' need saving.
    Me.MediaHasChanged = False
    Me.ItemModel.AcceptAllChanges()
    Me.Modified = False
  End Function

  Private Async Function UpdateMediaData() As Task(Of ServerReplyContext)
    Dim Rdc As New ServerReplyContext
    ' Unchanged media makes this a no-op that returns the new reply.
    If Me.MediaHasChanged Then
      Dim PrxAbm As New AzureBlobManagerProxy
      ' Empty MediaData means the image was removed, so the blob is deleted; otherwise it is
      ' saved, and Overwrite replaces any existing blob.
      If Me.MediaData IsNot Nothing Then
        Rdc = Await PrxAbm.SaveByteArrayAsync(Tortenix.Xperios.Core.DataEnums.AzureStoreAccountEnum.Ensemble,
                                                               EnsembleViewModel.CurrentCustomer.CustomerNo,
                                                               "Media/Group",
                                                               Me.ID.ToString,
                                                               Me.MediaData,
                                                               Me.ContentType,
                                                               Tortenix.Xperios.Core.DataEnums.BlobCreateOptionEnum.Overwrite)
      Else
        Rdc = Await PrxAbm.DeleteBlobAsync(Tortenix.Xperios.Core.DataEnums.AzureStoreAccountEnum.Ensemble,
                                                               EnsembleViewModel.CurrentCustomer.CustomerNo,
                                                               "Media/Group",
                                                               Me.ID.ToString)
      End If
    End If
    Return Rdc
  End Function

  ''' <summary>
  ''' The group's narration: V5 holds no narration data for a group (no field, table or service
  ''' carries it), so there is nothing to save and the step succeeds.
  ''' </summary>
  Private Async Function UpdateNarrator() As Task(Of ServerReplyContext)
    Return Await Task.FromResult(New ServerReplyContext)
  End Function

  ''' <summary>
  ''' No narration command exists in V5: each key goes to the base (Add, Save and Delete), as
  ''' PupilViewModel hands on what it does not claim; one it leaves is for the member activity handler.
  ''' </summary>
  Private Async Function ProcessNarrationCommandAsync(Param As String) As Task(Of CommandReplyContext)
    Return Await MyBase.ProcessCommandAsync(Param)
  End Function

#End Region

#End Region

End Class
