' Loads, saves and syncs one pupil exam record through PupilExamProxy, and fills the exam board
' and teacher lookup lists. GetItem fetches the model by ID, loading lookups first when the view
' model has no parent collection, then runs the before and after hooks and clears Modified. Save
' chains validation, the before-update hook, the server update and the after-update hook, stopping
' at the first failed reply, then pushes the result to the sync store through UpdateLKData.
' LoadLookups guards itself with LookupsLoaded so its requests run once.
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports System.Threading.Tasks
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class PupilExamViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' The mask is stored before the UpdateRequired check, so it is recorded even when no fetch
    ''' happens.
    ''' </summary>
    Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no update is needed, a new reply is returned without contacting the server.
        If Not Me.UpdateRequired Then
            Return New ServerReplyContext
        End If

        ' A view model with no ParentCollection is treated as standalone and needs its own lookup
        ' lists.
        If Me.ParentCollection Is Nothing Then

            'We should really only load the lookups if we are in a list view....
            Me.LookupsLoaded = Await Me.LoadLookups()

        End If

        BeforeGetItem()

        'Actually go ahead and get the object fromt he server
        Dim pupilexamProxy = New PupilExamProxy

        Dim pupilexamReponse = Await pupilexamProxy.GetPupilExamAsync(Me.ID, False)

        'Check the replu
        If pupilexamReponse.Success Then
            'Check if we Actually got an object
            If pupilexamReponse.Model Is Nothing Then
                ' A successful reply with no model is turned into a failure, so ID 42 gives the
                ' error "PupilExam with ID 42 not found".
                pupilexamReponse.ResultInformation = ""
                pupilexamReponse.Success = False
                pupilexamReponse.ErrorContext = New ErrorContext($"PupilExam with ID {Me.ID} not found", "", "")
                Return pupilexamReponse.ToServerReplyContext
            End If
            'Copy the properties into the view model
            Me.ItemModel = pupilexamReponse.Model

            'Load all the linked objects
            LoadLinkedTables()

            ' AfterGetItem runs after the linked tables load, so it sees the complete object, and
            ' the empty property name then refreshes every binding.
            AfterGetItem()

            'Raise the property changed event on all the properties
            RaisePropertyChanged("")

            ' Cleared last so the freshly loaded item starts out unchanged.
            Me.Modified = False
        End If

        ' On a failed fetch, the proxy's reply is passed back as it is.
        Reply = pupilexamReponse.ToServerReplyContext

        Return Reply
    End Function

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)

        ' Each later stage runs only if every earlier one succeeded, and the first failing reply
        ' is the one returned.
        Dim reply = OKToSave()

        If reply.Success Then
            'Do the before update
            reply = Await BeforeUpdateUserCode()
        End If

        Dim pupilexamProxy As PupilExamProxy

        If reply.Success Then

            pupilexamProxy = New PupilExamProxy

            reply = Await pupilexamProxy.UpdatePupilExamAsync(Me.ItemModel, False)
        End If

        If reply.Success Then
            'Now do the after save user code in the partial
            reply = Await AfterUpdateUserCode()
        End If

        If reply.Success Then

            Me.Modified = False

            Await UpdateLKData(pupilexamProxy)

        End If

        Return reply

    End Function

    ''' <summary>
    ''' Added or modified items copy every field into a sync model, while deleted items send only
    ''' the PupilExam key. Because of ElseIf, an item flagged as both is sent as an update.
    ''' </summary>
    Public Async Function UpdateLKData(PupilExamProxy As PupilExamProxy) As Task

        'If we are part of a sync list, then update the sync stuff
        If Me.ItemModel.WasAddedOrModified Then
            Dim ModelToPass = New syncPupilExamModel

            ModelToPass.PupilExam = Me.PupilExam
            ModelToPass.ExamCode = Me.ExamCode
            ModelToPass.RetakeNo = Me.RetakeNo
            ModelToPass.ExamFee = Me.ExamFee
            ModelToPass.AccompanistFee = Me.AccompanistFee
            ModelToPass.VenueFee = Me.VenueFee
            ModelToPass.DateOfExam = Me.DateOfExam
            ModelToPass.TimeOfExam = Me.TimeOfExam
            ModelToPass.Length = Me.Length
            ModelToPass.Notes = Me.Notes
            ModelToPass.Accepted = Me.Accepted
            ModelToPass.LevelAchieved = Me.LevelAchieved
            ModelToPass.LastLetter = Me.LastLetter
            ModelToPass.PupilID = Me.PupilID
            ModelToPass.ExamBoard = Me.ExamBoard
            ModelToPass.TeacherID = Me.TeacherID
            ModelToPass.Grade = Me.Grade

            Await PupilExamProxy.UpdatePupilExamToSyncAsync(True, ModelToPass, False)
        ElseIf Me.ItemModel.WasDeleted Then
            Await PupilExamProxy.DeletePupilExamToSyncAsync(True, Me.PupilExam, False)
        End If

    End Function

#Region "Lookups"

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        ' The flag is set before the first await, so a second call made while loading is in
        ' progress does not start another load.
        If Me.LookupsLoaded = False Then
            'Specify we have loaded the lookups
            Me.LookupsLoaded = True

            Dim ExamBoardProxy = New ExamBoardProxy

            Dim obj = Await ExamBoardProxy.ExamBoardLookupAsync("", False).ConfigureAwait(False)

            'Create the Enum Values Collection
            Dim EnumList = New List(Of LKExamBoardViewModel)

            'Check the response
            If obj.Success Then

                For Each item In obj.ModelList
                    Dim val = New LKExamBoardViewModel With {.LKExamBoardModel = item}
                    EnumList.Add(val)
                Next

                ExamBoardLK = EnumList

            Else
                ' A failed lookup leaves an empty list instead of Nothing, so bound lists still
                ' have a collection.
                ExamBoardLK = New List(Of LKExamBoardViewModel)

            End If

            RaisePropertyChanged("AvailableExamBoardLK")
            RaisePropertyChanged("ExamBoard_DisplayName")
            RaisePropertyChanged("ExamBoard_DisplayName")

            Dim TeacherProxy = New TeacherProxy

            Dim Objobj2 = Await TeacherProxy.TeacherLookupAsync("", False).ConfigureAwait(False)

            'Create the Enum Values Collection
            Dim EnumList2 = New List(Of LKTeacherViewModel)

            'Check the response
            If Objobj2.Success Then

                For Each item In Objobj2.ModelList
                    Dim val = New LKTeacherViewModel With {.LKTeacherModel = item}
                    EnumList2.Add(val)
                Next

                TeacherLK = EnumList2

            Else
                TeacherLK = New List(Of LKTeacherViewModel)

            End If

            RaisePropertyChanged("AvailableTeacherLK")
            RaisePropertyChanged("Teacher_DisplayName")
            RaisePropertyChanged("TeacherID_DisplayName")


        End If

        ' Returns True whether or not either lookup succeeded, and GetItem stores this value in
        ' LookupsLoaded.
        Return True

    End Function

#End Region

End Class
