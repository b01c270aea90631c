' Backs an exam session record card, reacting to edits, loading its grade and subject lists after
' a fetch, and validating before save. PropertyModified runs the base handling first, then per
' property raises dependent notifications, copies year dates, resets grade rows or zeroes the
' certificate cost. AfterGetItemAsync fills the grade list, then the subject list, and calls the
' base last. OKToSaveAsync runs its checks in a fixed order and returns the first error, so base
' validation runs only when all of them pass. An empty grade list is always given a new default
' grade row as its current item.
Imports Tortenix.Xperios.ViewModels
Imports System.Text.RegularExpressions
Imports Tortenix.Galsania.Core
Imports Tortenix.Galsania.Core.Attributes
Imports Tortenix.Galsania.Core.DataEnums
Imports Tortenix.Galsania.Models
Imports Tortenix.Galsania.Models.Base
Imports Tortenix.Galsania.Models.Pupil
Imports Tortenix.Galsania.ViewModels.Core
Imports Tortenix.Galsania.ViewModels.SQLite
Namespace Global.Tortenix.Xperios.ViewModels
Partial Public Class ExamSessionViewModel
    Inherits RecordCardBaseViewModel(Of ExamSessionModel)
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel


    ''' <summary>
    ''' As an Async Sub, the caller does not wait for it; steps after an Await run only once that
    ''' call completes.
    ''' </summary>
    Public Overrides Async Sub PropertyModified(Of T)(PropertyName As String, OldValue As T, Optional SetModified As Boolean = True)
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
        Select Case PropertyName
            Case "ExamSessionDsc", "FullDsc"
                'description
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso Me.ExamSessionDsc <> "" Then
                    Me.SetImageDescription(Me.ExamSessionDsc & ". " & Me.FullDsc)
                End If
            Case "ActivitySection_IsChecked"
                RaisePropertyChanged("TabVisible")
                RaisePropertyChanged("ActivityLevel_Visible")
            Case "RequestPrerequisite"
                RaisePropertyChanged("PrerequisiteQuestion_Visible")
                RaisePropertyChanged("RequestPrerequisiteDate_Visible")
            Case "AcademicYear"
                ' With no year lookup found, the start and end dates stay as they are.
                If Me.AcademicYear_AcademicYearLK IsNot Nothing Then
                    Me.StartDate = Me.AcademicYear_AcademicYearLK.YearStart
                    Me.EndDate = Me.AcademicYear_AcademicYearLK.YearEnd
                End If
            Case "StartDate", "EndDate"
                RaisePropertyChanged("StartMinDate")
                RaisePropertyChanged("StartMaxDate")
                RaisePropertyChanged("FinishMinDate")
            Case "RequestGrade"
                RaisePropertyChanged("TabVisible")
                RaisePropertyChanged("ExamSessionGradeUnallocatedList")
                ' Turning grades off marks each grade row not yet deleted as deleted, rather than
                ' removing it, then makes a fresh default row current.
                If Not Me.RequestGrade Then
                    If Me.ExamSessionGradeViewModelCollection.VmFilteredList.Count > 0 Then
                        ' The check above counts the filtered list, but the loop walks the full
                        ' list.
                        For Each Item As ExamSessionGradeViewModel In Me.ExamSessionGradeViewModelCollection.VmList.Where(Function(x) x.ObjectState <> ObjectStateEnum.DeletedRecord)
                            Item.ObjectState = ObjectStateEnum.DeletedRecord
                        Next
                    End If
                    Await Me.ExamSessionGradeViewModelCollection.SetCurrentListItemAsync(Me.GetDefaultExamSessionGradeViewModel)
                End If
                ' Raised again after the rows change, so the unallocated grades reflect them.
                Me.RaisePropertyChanged("ExamSessionGradeUnallocatedList")
                Me.ExamSessionGradeViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.FirstItem)
            Case "ExamBoard"
                RaisePropertyChanged("ExamSessionGradeUnallocatedList")
                ' Clears the grades only when the collection exists and holds rows.
                If Me.ExamSessionGradeViewModelCollection IsNot Nothing AndAlso Me.ExamSessionGradeViewModelCollection.VmList.Count > 0 Then
                    Me.ExamSessionGradeViewModelCollection.ClearCollection(True)
                    Await Me.ExamSessionGradeViewModelCollection.SetCurrentListItemAsync(Me.GetDefaultExamSessionGradeViewModel)
                End If

            Case "RequestSubject", "RequestTimeSlot"
                RaisePropertyChanged("TabVisible")
            Case "ServiceType"
                Me.LedgerCode = ServiceType_LedgerCode
            Case "RequestTeacherPermission"
                RaisePropertyChanged("RequestTeacherText_Visible")
            Case "CertificateOffered"
                ' Unticking the certificate sets its cost to 0; ticking it leaves the cost alone.
                If Not Me.CertificateOffered Then
                    Me.CertificateCost = 0
                End If
                RaisePropertyChanged("CertificateCost_Visible")
        End Select
    End Sub


    Public Overrides Async Function AfterGetItemAsync() As Task(Of ServerReplyContext)
        ' Grades load first; with none left after filtering a default row is made current,
        ' otherwise the current row is chosen by primary key.
        Await Me.ExamSessionGradeViewModelCollection.GetItemsByExamSessionAsync(Me.ExamSession, False)
        RaisePropertyChanged("ExamSessionGradeUnallocatedList")
        Me.ExamSessionGradeViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.FirstItem)
        If Me.ExamSessionGradeViewModelCollection.VmFilteredList.Count = 0 Then
            Await Me.ExamSessionGradeViewModelCollection.SetCurrentListItemAsync(Me.GetDefaultExamSessionGradeViewModel)
        Else
            Await Me.ExamSessionGradeViewModelCollection.SetCurrentListItemAsync(SetCurrentRecordEnum.Pk, True)
        End If
        Await Me.ExamSessionSubjectViewModelCollection.GetItemsByExamSessionAsync(Me.ExamSession, False)
        RaisePropertyChanged("ExamSessionSubjectUnallocatedList")
        Me.ExamSessionSubjectViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.FirstItem)

        ' The base call comes last, after both lists are filled.
        Return Await MyBase.AfterGetItemAsync()
    End Function

    ''' <summary>
    ''' A new grade row of this session, not yet in the grade list, made current when the session
    ''' has no grades left.
    ''' </summary>
    Private Function GetDefaultExamSessionGradeViewModel() As ExamSessionGradeViewModel
        Return New ExamSessionGradeViewModel(Me.ExamSessionGradeViewModelCollection, False, New ExamSessionGradeModel With {.ExamSession = Me.ExamSession})
    End Function

    Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)
        Dim Context As New ServerReplyContext

        ' In Visual Basic, = treats Nothing as "", so a missing name also fails here.
        If Me.ExamSessionDsc = "" Then
            Context.SetError("Save ExamSession", "Please assign the Exam Session a name", "")
            Return Context
        End If

        ' Letters, digits and hyphens only, so "SUM-24" passes but "SUM 24" fails.
        If String.IsNullOrWhiteSpace(Me.ExamSessionCode) OrElse Not Regex.IsMatch(Me.ExamSessionCode, "^[a-zA-Z0-9-]+$") Then
            Context.SetError("Save ExamSession", "Exam Session Code may only contain alphanumeric characters with no spaces.", "")
            Return Context
        End If

        If Me.ServiceType_ServiceTypeCategory <> ServiceTypeModel.ServiceTypeCategoryEnum.ExamsSessions Then
            Context.SetError("Save ExamSession", "Please select a Service Type with an Exam Category Type", "")
            Return Context
        End If

        ' Equal start and end dates pass; only an end before the start fails.
        If Me.EndDate < Me.StartDate Then
            Context.SetError("Save ExamSession", "Please ensure the Exam Session date range is correct", "")
            Return Context
        End If


        ' Counted from the filtered list, not the full one.
        If Me.ExamSessionGradeViewModelCollection.VmFilteredList.Count = 0 Then
            Context.SetError("Save Exam Session", "At least one grade must be selected for an Exam Session.", "")
            Return Context
        End If

        ' Subjects are required only when the session requests them.
        If Me.RequestSubject AndAlso Me.ExamSessionSubjectViewModelCollection.VmFilteredList.Count = 0 Then
            Context.SetError("Save Exam Session", "At least one Subject must be selected for an Exam Session that requests Subjects.", "")
            Return Context
        End If

        Context = Await MyBase.OKToSaveAsync()
        Return Context
    End Function

End Class
End Namespace
