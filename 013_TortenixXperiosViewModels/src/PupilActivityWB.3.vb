' Validates an imported pupil activity row and fills in the IDs and derived fields it needs before
' import. Checks run in order: school lookup by DFE number, teacher lookup by pay reference, then
' day-name parsing. The first failure reports through ErrorAction and returns False, so later
' fields stay unset. Code 1 marks a failed lookup call; code 0 marks a missing record or a bad
' day.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class PupilActivityWB
    Inherits ImportModelBase


    Public Overrides Async Function ValidateAsync(ErrorAction As Action(Of Integer, String)) As Task(Of Boolean)
        If SchoolDFENumber <> "" Then
            Dim DFE = SchoolDFENumber
            ' Only the text after the first slash is looked up, so "123/4567" becomes "4567". The
            ' error message still shows the full original reference.
            If DFE.Contains("/") Then
                DFE = DFE.Split("/")(1)
            End If
            Dim SchoolProxy = New SchoolProxy()
            Dim LookupReply = Await SchoolProxy.SchoolLookupByDFENumberAsync(DFE)
            If Not LookupReply.Success Then
                ErrorAction(1, XperiosLanguage.GetLanguageString("ValidationFailed_Label", "Validation Failed") & " " & LookupReply.ErrorContext.Message)
                Return False
            Else
                If LookupReply.ModelList.Count = 0 Then
                    ErrorAction(0, XperiosLanguage.GetLanguageString("RecordNotFoundSchool_Label", "Record not found for School Ref") & " " & SchoolDFENumber)
                    Return False
                Else
                    ' When several schools match, the first one wins.
                    SchoolID = LookupReply.ModelList(0).SchoolID
                    VenueName = LookupReply.ModelList(0).ContactName
                End If
            End If
        End If

        If TeacherNo <> "" Then
            Dim TeacherProxy = New TeacherProxy()
            Dim LookupReply = Await TeacherProxy.TeacherLookupByPayReferenceAsync(TeacherNo)
            If Not LookupReply.Success Then
                ErrorAction(1, XperiosLanguage.GetLanguageString("ValidationFailedTeacher_Label", "Validation failed on Teacher Lookup") & " " & LookupReply.ErrorContext.Message)
                Return False
            Else
                If LookupReply.ModelList.Count = 0 Then
                    ErrorAction(0, XperiosLanguage.GetLanguageString("RecordNotFoundTeacher_Label", "Record not found for Teacher Ref") & " " & TeacherNo)
                    Return False
                Else
                    TeacherID = LookupReply.ModelList(0).TeacherID
                End If
            End If

        End If

        ' Days count from Sunday as 1 to Saturday as 7, so "Wed" gives 4. Matching ignores case.
        Select Case Day.ToLower
            Case "sun", "sunday"
                DayNo = 1
            Case "mon", "monday"
                DayNo = 2
            Case "tue", "tuesday"
                DayNo = 3
            Case "wed", "wednesday"
                DayNo = 4
            Case "thu", "thursday"
                DayNo = 5
            Case "fri", "friday"
                DayNo = 6
            Case "sat", "saturday"
                DayNo = 7
            Case ""
                DayNo = 0 'No set day (term time)
            Case Else
                ErrorAction(0, XperiosLanguage.GetLanguageString("InvalidDay_Label", "Invalid Day"))
                Return False
        End Select

        ' Uses Day as entered, not the parsed number.
        ActivityPlanDsc = ActivityName & " - " & Day

        ' A row without a start date goes on the waiting list.
        OnWaitingList = Not FromDate.HasValue

        ' The pupil is billed directly only when adult and both parent names are empty.
        PupilIsDebtor = ParentFirstName = "" AndAlso ParentLastName = "" AndAlso Adult

        Return True
    End Function

End Class
