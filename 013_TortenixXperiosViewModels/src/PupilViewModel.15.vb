' Handles a pupil record's tab switches, its reload after fetch, saving its child records after
' update, and resetting state for a new record. Tab 1 points the shared activity collection at
' this pupil, and tab 2 shows exam records. Each tab loads its data only on the first visit and
' just refreshes after that, tracked by the PupilActivityLoaded and ExamRecordLoaded flags.
' SetDefaultsAsync clears the exam collection and its flag, so the next visit to tab 2 loads
' again.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports VelneNor

Partial Public Class PupilViewModel
    Implements IContactTypeViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityClientViewModel


    ''' <summary>
    ''' The activity collection is reconfigured on every visit to tab 1, because other views may
    ''' share it with different grid and filter settings.
    ''' </summary>
    Public Overrides Async Function TabIndexChangedAsync(NewTabIndex As Integer) As Task
        Select Case NewTabIndex
            Case 1
                Me.PupilActivityViewModelCollection.OnPupilActivityListTab = True
                Me.PupilActivityViewModelCollection.ShowPupilDetailsInGrid = False
                Me.PupilActivityViewModelCollection.ShowVenueInGrid = True
                Me.PupilActivityViewModelCollection.ShowDebtor = True
                Me.PupilActivityViewModelCollection.ShowPupil = False
                Me.PupilActivityViewModelCollection.ShowAcademicYearFilter = True
                Me.PupilActivityViewModelCollection.FilterBy = PupilActivityViewModelCollection.FilterByEnum.FilterByPupil
                Me.PupilActivityViewModelCollection.FilteredKey = Me.PupilID

                ' The first visit fetches activities for PupilID and sets the flag. Later visits
                ' only refresh the list and keep the current row.
                If Me.PupilActivityLoaded Then
                    Me.PupilActivityViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.KeepCurrent)
                Else
                    Await Me.PupilActivityViewModelCollection.LoadPupilActivityAsync(Me.PupilID)
                    Me.PupilActivityLoaded = True
                    Me.PupilActivityViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.KeepCurrent)
                End If

            Case 2

                ' When the flag is false, loading goes to LoadExamRecordsAsync, and this method
                ' does not set ExamRecordLoaded itself.
                If Me.ExamRecordLoaded Then
                    If Not Me.ExamRecordViewModelCollection Is Nothing Then
                        Me.ExamRecordViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.KeepCurrent)
                    End If

                Else
                    Await Me.LoadExamRecordsAsync()
                End If

            ' On any other tab, the activity collection is told it is no longer on its list tab.
            Case Else
                Me.PupilActivityViewModelCollection.OnPupilActivityListTab = False
        End Select

        Me.ToolbarCoordinator.RefreshToolbarOnce()

    End Function

    Public Overrides Async Function AfterGetItemAsync() As Task(Of ServerReplyContext)
        Dim rc As ServerReplyContext
        ' Item (re)loaded: the toolbar is rebuilt for the refreshed record.
        RefreshToolbar()
        ' Pupil schools load before the base step runs, and a failed load returns at once without
        ' calling the base.
        rc = Await Me.LoadPupilSchoolsAsync
        If rc.Success = False Then
            Return rc
        End If

        rc = Await MyBase.AfterGetItemAsync()

        Return rc
    End Function


    Public Overrides Async Function AfterUpdateProcessUserCodeAsync() As Task(Of ServerReplyContext)

        Dim rc As New ServerReplyContext

        ' Each pupil school that has a model is saved in list order. The first failure returns, so
        ' later schools and the exam records are left unsaved.
        If Not Me.PupilSchoolViewModelCollection Is Nothing Then

            'do not want to decline always 
            For Each psc As PupilSchoolViewModel In Me.PupilSchoolViewModelCollection.VmList
                If psc.ItemModel Is Nothing = False Then
                    rc = Await psc.SaveDataAsync
                    If rc.Success = False Then
                        Return rc
                    End If
                End If
            Next
        End If

        If Not Me.ExamRecordViewModelCollection Is Nothing Then
            'do not want to decline always 
            rc = Await Me.ExamRecordViewModelCollection.UpdateListAsync(Tortenix.Xperios.Core.DataEnums.ObjectStateActionEnum.Save)

            If rc.Success = False Then
                Return rc
            End If

        End If

        'If the pupil has been removed by a failed eos deletion 
        'then need to detach the contact
        If Me.ItemModel.WasDeleted Then
            If TypeOf Me.RootViewModel Is ContactViewModel Then
                ' This clears only this pupil's category bits from the contact. For example, with
                ' a category of 6 and a pupil value of 2, 6 And Not 2 gives 4.
                DirectCast(Me.RootViewModel, ContactViewModel).LKContactViewModel.LKContactModel.ContactCategory = _
                    DirectCast(Me.RootViewModel, ContactViewModel).LKContactViewModel.ContactCategory And Not Me.ContactCategory
            End If
        End If

        ' If neither collection exists, rc is the fresh ServerReplyContext created at the top.
        Return rc

    End Function

    Public Overrides Async Function SetDefaultsAsync() As Task(Of Boolean)
        ' Child collections and their load flags are reset so that a new record never shows data
        ' from the previous one.
        Me.AuditionApplicantViewModelCollection = Nothing
        Me.EventDelegateViewModelCollection = Nothing
        Me.ExamSessionApplicantViewModelCollection = Nothing
        Me.StudyMemberViewModelCollection = Nothing
        Me.ExamRecordViewModelCollection = Nothing
        Me.ExamRecordLoaded = False
        Me.ApplicantsLoaded = False

        'always individial
        Me.ContactViewModel.ZendevioContactModel = Nothing
        Me.ContactViewModel.Individual = True
        Return Await MyBase.SetDefaultsAsync()

    End Function


End Class
