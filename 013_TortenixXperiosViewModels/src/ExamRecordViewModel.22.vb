' Loads, saves and mirrors a single exam record for the view model. GetItemAsync checks whether a
' refresh is needed and loads lookups for stand-alone records. It then fetches the model through
' ExamRecordProxy and runs the before and after hooks around it. SaveDataAsync runs the
' before-update hook and sends ItemModel through a proxy. On success it clears Modified and passes
' the same proxy to UpdateLKDataAsync, which pushes an add, a modify or a delete to the sync side.
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Logging
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Partial Public Class ExamRecordViewModel

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        Dim UpdateRequiredCheck As Boolean = Await Me.UpdateRequiredAsync()
        ' When no update is required the method returns a new ServerReplyContext without fetching,
        ' so ItemModel keeps its current contents.
        If Not UpdateRequiredCheck Then Return New ServerReplyContext
        'do not bother checking updates for child collections... they relate to the specific record. A specific record switches context when the ID is changed.
        If Me.ParentCollection Is Nothing Then
            LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Me.BeforeGetItem()

        Dim fetcher As New ExamRecordProxy(UseMaster, False)
        Dim ServerResult As ServerModelReplyContext(Of ExamRecordModel) =
            Await fetcher.GetExamRecordModelAsync(ID)
        If ServerResult.Success Then
            ' A successful call can still carry no model; it is turned into a failure with a
            ' not-found error, so callers do not receive success with an empty ItemModel.
            If ServerResult.Model Is Nothing Then
                ServerResult.ResultInformation = ""
                ServerResult.Success = False
                ServerResult.ErrorContext = New ErrorContext(String.Format("ExamRecord with ID {0} not found", ID))
                Return ServerResult.ToServerReplyContext
            End If
            Me.ItemModel = ServerResult.Model
            Dim LoadChildResult = Await Me.LoadLinkedTablesAsync
            Dim AfterGetItemResult = Await Me.AfterGetItemAsync()
            ' Reset after the linked tables and the after-get hook have run, so the loaded record
            ' starts out unmodified.
            Me.Modified = False
        End If
        Return ServerResult.ToServerReplyContext
    End Function


    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        Return Await Task.FromResult(New ServerReplyContext)

    End Function


    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        Return Await Task.FromResult(New ServerReplyContext)

    End Function


    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim ReplyContext As ServerReplyContext
        Dim BeforeSaveResult = Await Me.BeforeUpdateUserCodeAsync
        ' The hook's reply is returned as it is when it fails, so a failed hook stops the save
        ' before the proxy is called.
        ReplyContext = BeforeSaveResult
        If BeforeSaveResult.Success Then
            Dim Proxy = New ExamRecordProxy(Me.UseMaster)
            ReplyContext = Await Proxy.UpdateExamRecordModelAsync(Me.ItemModel)
            If ReplyContext.Success Then
                Dim AfterSaveResult = Await Me.AfterUpdateUserCodeAsync
            End If
            If ReplyContext.Success Then
                Me.Modified = False
                Await Me.UpdateLKDataAsync(Proxy)
            End If
        End If
        Return ReplyContext

    End Function


    Public Async Function UpdateLKDataAsync(ExamRecordProxy As ExamRecordProxy) As Task
        ' Copies the view model's current values into a new model for the sync call. A record that
        ' is neither added, modified nor deleted sends nothing, and a deleted one sends only its
        ' ExamRecord key.
        If Me.ItemModel.WasAddedOrModified() Then
            Dim ToSyncItem As New ExamRecordModel With {
                .ExamRecord = Me.ExamRecord,
                .PupilID = Me.PupilID,
                .ExamCode = Me.ExamCode,
                .DatePassed = Me.DatePassed,
                .TuitionApplicant = Me.TuitionApplicant,
                .GroupMemberID = Me.GroupMemberID,
                .ExamSessionApplicant = Me.ExamSessionApplicant,
                .ExamBoard = Me.ExamBoard,
                .ExamBoardGrade = Me.ExamBoardGrade,
                .ExamBoardSubject = Me.ExamBoardSubject,
                .LevelAchieved = Me.LevelAchieved,
                .TeacherID = Me.TeacherID,
                .Activity = Me.Activity,
                .Subject = Me.Subject,
                .Notes = Me.Notes
                          }
            Dim ReplyItem = Await ExamRecordProxy.UpdateExamRecordToSyncAsync(True, ToSyncItem)
        ElseIf Me.ItemModel.WasDeleted() Then
            Dim ReplyItem = Await ExamRecordProxy.DeleteExamRecordToSyncAsync(True, Me.ExamRecord)
        End If
    End Function

End Class
