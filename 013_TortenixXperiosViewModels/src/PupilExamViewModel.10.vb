' Saves and loads data for the pupil exam view model. SaveDataAsync runs the before-update hook,
' saves ItemModel through a PupilExamProxy, runs the after-update hook and clears Modified. It
' then passes the same proxy to UpdateLKDataAsync, which queues a sync update or delete depending
' on the item's change flags. LoadLookupsAsync fills the exam board and teacher lookup lists only
' while LookupsLoaded is False. EnsurePupilID_PupilLKLoadedAsync fetches the single pupil lookup
' for the current PupilID.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PupilExamViewModel

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' No linked tables are fetched here; the reply is simply a new ServerReplyContext.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    '************************************************************************************************************************************
    '* SaveData
    '*
    '*
    '************************************************************************************************************************************
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim lRet As ServerReplyContext

        ' Each stage returns its own reply as soon as it fails, so a failed before-update hook
        ' stops the save before anything reaches the proxy.
        lRet = Await Me.BeforeUpdateUserCodeAsync()
        If Not lRet.Success Then
            Return lRet
        End If

        'Now save the Pupil Exam changes
        Dim lPupilExamDataProxy = New PupilExamProxy(Me.UseMaster, False)
        lRet = Await lPupilExamDataProxy.UpdatePupilExamModelAsync(Me.ItemModel)
        If Not lRet.Success Then
            Return lRet
        End If

        lRet = Await Me.AfterUpdateUserCodeAsync()
        If Not lRet.Success Then
            Return lRet
        End If

        ' Modified is cleared only after the save and the after-update hook have both succeeded,
        ' so a failure at any earlier stage leaves it set.
        Me.Modified = False

        ' The sync step runs after Modified is cleared and its outcome is not checked, so the
        ' caller gets the after-update hook's reply.
        Await UpdateLKDataAsync(lPupilExamDataProxy)

        Return lRet
    End Function

    Public Async Function UpdateLKDataAsync(ByVal PupilExamProxy As PupilExamProxy) As Task

        '******************************************************************************************
        '* Update the LK data
        '******************************************************************************************
        If Me.ItemModel.WasAddedOrModified Then
            ' Copies the view model's current field values into a new PupilExamModel, which is
            ' sent for sync instead of ItemModel itself.
            Dim lXRefleKPupilModel = New PupilExamModel With {
                .PupilExam = Me.PupilExam,
                    .ExamCode = Me.ExamCode,
                    .RetakeNo = Me.RetakeNo,
                    .ExamFee = Me.ExamFee,
                    .AccompanistFee = Me.AccompanistFee,
                    .VenueFee = Me.VenueFee,
                    .DateOfExam = Me.DateOfExam,
                    .TimeOfExam = Me.TimeOfExam,
                    .Length = Me.Length,
                    .Notes = Me.Notes,
                    .Accepted = Me.Accepted,
                    .LevelAchieved = Me.LevelAchieved,
                    .LastLetter = Me.LastLetter,
                    .PupilID = Me.PupilID,
                    .ExamBoard = Me.ExamBoard,
                    .TeacherID = Me.TeacherID,
                    .Grade = Me.Grade
                }
            Await PupilExamProxy.UpdatePupilExamToSyncAsync(True, lXRefleKPupilModel)
        ElseIf Me.ItemModel.WasDeleted Then
            ' A deletion sends only the PupilExam key, and an item that is neither added, modified
            ' nor deleted queues nothing.
            Await PupilExamProxy.DeletePupilExamToSyncAsync(True, Me.PupilExam)
        End If

    End Function


    '************************************************************************************************************************************
    '* LoadLookups
    '*
    '************************************************************************************************************************************
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If Not Me.LookupsLoaded Then
            ' The flag is set before the first await, so a second call made while loading is in
            ' progress skips the fetch instead of loading twice.
            Me.LookupsLoaded = True

            Dim lRepExamBoardLK = Await New ExamBoardProxy(Me.UseMaster, False).ExamBoardLookupAsync("").ConfigureAwait(False)
            Dim lLK As New List(Of LKExamBoardViewModel)

            If lRepExamBoardLK.Success Then
                For Each lLKModel In lRepExamBoardLK.ModelList
                    lLK.Add(New LKExamBoardViewModel With {.LKExamBoardModel = lLKModel})
                Next
                Me.ExamBoardLK = lLK
            Else
                ' When the lookup fails, the list is set to empty rather than Nothing, so bindings
                ' always get a list.
                Me.ExamBoardLK = New List(Of LKExamBoardViewModel)
            End If
            ' Notifies the derived lookup and display-name properties so that bound controls
            ' re-read them from the new list.
            RaisePropertyChanged("AvailableExamBoardLK")
            RaisePropertyChanged("ExamBoard_DisplayName")

            Dim lRepTeacherLK = Await New TeacherProxy(Me.UseMaster, False).TeacherLookupAsync("").ConfigureAwait(False)
            Dim lTeacherList As New List(Of LKTeacherViewModel)

            If lRepTeacherLK.Success Then
                For Each lLKModel In lRepTeacherLK.ModelList
                    lTeacherList.Add(New LKTeacherViewModel With {.LKTeacherModel = lLKModel})
                Next
                Me.TeacherLK = lTeacherList
            Else
                ' Teacher lookup follows the same rule as exam boards: a failed reply yields an
                ' empty list.
                Me.TeacherLK = New List(Of LKTeacherViewModel)
            End If
            RaisePropertyChanged("AvailableTeacherLK")
            RaisePropertyChanged("TeacherID_DisplayName")

        End If

        ' Runs on every call, including calls where the lookups were already loaded and nothing
        ' was fetched.
        Await Me.LoadLookupsCompletedAsync

        Return True
    End Function

    '************************************************************************************************************************************
    '* EnsureLookups
    '*
    '************************************************************************************************************************************
    Public Async Function EnsurePupilID_PupilLKLoadedAsync() As Task
        Dim lRepPupilLK = Await (New PupilProxy(Me.UseMaster)).PupilLookupItemAsync(PupilID)
        ' If the lookup fails, PupilID_PupilLK keeps whatever value it had before.
        If lRepPupilLK.Success Then PupilID_PupilLK = New LKPupilViewModel With {.LKPupilModel = lRepPupilLK.Model}

    End Function

End Class
