Imports Zendevio.ViewModels
Imports Tortenix.DataProxy
Imports Zendevio.Models
Imports Tortenix.Models
Imports System.Threading.Tasks
Partial Public Class DiaryViewModel
  Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

  Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
    Me.IncludeDependantsMask = IncludeDependantsMask
    If Not UpdateRequired() Then Return New Tortenix.Xperios.Core.ServerReplyContext

    If Me.ParentCollection Is Nothing Then
      LookupsLoaded = Await LoadLookups()
    End If

    BeforeGetItem()

    Dim DiaryProxy As New DiaryProxy : Dim reply = Await DiaryProxy.GetDiaryAsync(ID, False)

    If reply.Success Then
      If reply.Model Is Nothing Then
        reply.ResultInformation = ""
        reply.Success = False
        reply.ErrorContext = New Tortenix.Xperios.Core.ErrorContext($"Diary with ID {ID} not found", "", "")
        Return reply.ToServerReplyContext
      Else
        Me.ItemModel = reply.Model
        LoadLinkedTables()
        AfterGetItem()
        RaisePropertyChanged("")
        Me.Modified = False
      End If
    End If

    Return reply.ToServerReplyContext
  End Function

  Public Overrides Async Function Save() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
    Dim Reply = OKToSave()
    If Reply.Success = False Then Return Reply

    Reply = Await BeforeUpdateUserCode()

    If Reply.Success Then
      Dim DiaryProxy As New DiaryProxy
      Reply = Await DiaryProxy.UpdateDiaryAsync(ItemModel, False)

      If Reply.Success Then
        Reply = Await AfterUpdateUserCode()

        If Reply.Success Then
          Me.Modified = False
          Await UpdateLKData(DiaryProxy)
        End If
      End If
    End If

    Return Reply

  End Function

  Public Async Function UpdateLKData(DiaryProxy As DiaryProxy) As Task

    If ItemModel.WasAddedOrModified Then
      Dim DiaryModel As New syncDiaryModel

      DiaryModel.DiaryID = Me.DiaryID
      DiaryModel.Owner = Me.Owner
      DiaryModel.Subject = Me.Subject
      DiaryModel.Location = Me.Location
      DiaryModel.SubLocation = Me.SubLocation
      DiaryModel.Description = Me.Description
      DiaryModel.ContactCategory = Me.ContactCategory
      DiaryModel.ActivityPlanYear = Me.ActivityPlanYear
      DiaryModel.SessionNo = Me.SessionNo
      DiaryModel.ParentSessionNo = Me.ParentSessionNo
      DiaryModel.Duration = Me.Duration
      DiaryModel.StartDateTime = Me.StartDateTime
      DiaryModel.VenueRoom = Me.VenueRoom
      DiaryModel.TaskResult = Me.TaskResult
      DiaryModel.AllDayEvent = Me.AllDayEvent
      DiaryModel.Reminder = Me.Reminder
      DiaryModel.ReminderMinutesBeforeStart = Me.ReminderMinutesBeforeStart
      DiaryModel.PayClaimProcessed = Me.PayClaimProcessed
      DiaryModel.RegisterKey = Me.RegisterKey

      Await DiaryProxy.UpdateDiaryToSyncAsync(True, DiaryModel, False)

    ElseIf ItemModel.WasDeleted Then
      Await DiaryProxy.DeleteDiaryToSyncAsync(True, Me.DiaryID, False)

    End If
  End Function

End Class
