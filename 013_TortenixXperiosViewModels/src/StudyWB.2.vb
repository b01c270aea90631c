' Validates one imported study row by resolving its school, teacher and ledger code references to
' IDs through lookup proxies, converting the day name into a number and building the activity
' descriptions. The checks run in a fixed order, and the first one that fails stops the method and
' reports through ErrorAction. ErrorAction gets 1 when a lookup reply is unsuccessful, and 0 when
' no record is found or the day is not recognised.
Imports System.ComponentModel.DataAnnotations
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class StudyWB
    Inherits ImportModelBase


    ''' <summary>
    ''' Returns True only after every step passes. IDs are stored on the instance as each lookup
    ''' succeeds, so a False return can leave earlier IDs already filled in.
    ''' </summary>
    Public Overrides Async Function ValidateAsync(ErrorAction As Action(Of Integer, String)) As Task(Of Boolean)
        'Validate PupilSchoolRef
        Dim LookupReference As String = Me.SchoolDFENumber
        If LookupReference <> "" Then
            If LookupReference.Contains("/") Then
                ' Only the text after the first slash is looked up. For example, "123/4567" is
                ' looked up as "4567", and any text after a second slash is dropped.
                LookupReference = LookupReference.Split("/")(1)
            End If
            Dim Reply As ServerLKModelListReplyContext(Of LKSchoolModel) = Await New SchoolProxy().SchoolLookupByDFENumberAsync(LookupReference)
            If Reply.Success = False Then
                ErrorAction(1, XperiosLanguage.GetLanguageString("ValidationFailed_Label", "Validation Failed") & " " & Reply.ErrorContext.Message)
                Return False
            End If

            If Reply.ModelList.Count = 0 Then
                ErrorAction(0, XperiosLanguage.GetLanguageString("PupilSchoolNotFound_Label", "Record not found for Pupil School Ref") & " " & Me.SchoolDFENumber)
                Return False
            End If
            ' When several schools match, the first one in the reply is used. The teacher and
            ' ledger code lookups below do the same.
            Me.PupilSchoolID = Reply.ModelList(0).SchoolID
        End If

        'Validate Teacher
        If Me.TeacherNo <> "" Then
            Dim Reply As ServerLKModelListReplyContext(Of LKTeacherModel) = Await New TeacherProxy().TeacherLookupByPayReferenceAsync(Me.TeacherNo)
            If Not Reply.Success Then
                ErrorAction(1, XperiosLanguage.GetLanguageString("ValidationFailedTeacher_Label", "Validation failed on Teacher Lookup") & " " & Reply.ErrorContext.Message)
                Return False
            End If
            If Reply.ModelList.Count = 0 Then
                ErrorAction(0, XperiosLanguage.GetLanguageString("RecordNotFoundTeacher_Label", "Record not found for Teacher Ref") & " " & Me.TeacherNo)
                Return False
            End If
            Me.TeacherID = Reply.ModelList(0).TeacherID
        End If

        'Validate LedgerCode
        If Me.LedgerCode <> "" Then
            ' Single quotes in the code are doubled so they stay inside the quoted filter value.
            ' For example, O'B is sent as O''B.
            Dim Reply As ServerLKModelListReplyContext(Of LKLedgerCodeModel) = Await New LedgerCodeProxy().LedgerCodeLookupAsync($"LedgerCodeRef='{Me.LedgerCode.Replace("'", "''")}'")
            If Reply.Success = False Then
                ErrorAction(1, XperiosLanguage.GetLanguageString("ValidationFailedLedgerCode_Label", "Validation failed on Ledger Code Lookup") & " " & Reply.ErrorContext.Message)
                Return False
            End If
            If Reply.ModelList.Count = 0 Then
                ErrorAction(0, XperiosLanguage.GetLanguageString("RecordNotFoundLedgerCode_Label", "Record Not found for Ledger Code ref") & " " & Me.LedgerCode)
                Return False
            End If
            Me.LedgerCodeID = Reply.ModelList(0).LedgerCode

        Else

            ' When the ledger code is blank, the record described as Default is used instead. If
            ' that record is missing, the error message ends with the blank code.
            Dim Reply As ServerLKModelListReplyContext(Of LKLedgerCodeModel) = Await New LedgerCodeProxy().LedgerCodeLookupAsync("LedgerCodeDsc='Default'")
            If Reply.Success = False Then
                ErrorAction(1, XperiosLanguage.GetLanguageString("ValidationFailedLedgerCode_Label", "Validation failed on Ledger Code Lookup") & " " & Reply.ErrorContext.Message)
                Return False
            End If
            If Reply.ModelList.Count = 0 Then
                ErrorAction(0, XperiosLanguage.GetLanguageString("RecordNotFoundLedgerCode_Label", "Record Not found for Ledger Code ref") & " " & Me.LedgerCode)
                Return False
            End If
            Me.LedgerCodeID = Reply.ModelList(0).LedgerCode
        End If
        'Validate Day
        Select Case Me.Day.ToLower

            ' On entry Day holds text, and it is overwritten here with a number from 1 for Sunday
            ' to 7 for Saturday, or 0 when blank. ToLower makes the match ignore case, so "MON"
            ' becomes 2.
            Case "sun", "sunday"
                Day = 1
            Case "mon", "monday"
                Day = 2
            Case "tue", "tuesday"
                Day = 3
            Case "wed", "wednesday"
                Day = 4
            Case "thu", "thursday"
                Day = 5
            Case "fri", "friday"
                Day = 6
            Case "sat", "saturday"
                Day = 7
            Case ""
                Day = 0
            Case Else
                ErrorAction(0, XperiosLanguage.GetLanguageString("InvalidDay_Label", "Invalid Day"))
                Return False
        End Select

        'Create Names
        If Me.LessonType = "I" Then
            Dim LastName As String = Me.LastName
            ' Apostrophes in the last name are doubled, so O'Neil appears as O''Neil in
            ' ActivityPlanDsc. FirstName is used unchanged.
            If Me.LastName.IndexOf("'") <> -1 Then

                Dim LastNameSplit() = Me.LastName.Split("'")
                LastName = String.Join("''", LastNameSplit)
            End If
            ' For lesson type "I" the description names the person, as in "Piano With Ann Lee".
            ' For other types it appends the type and any group, as in "Piano - G - Blue".
            Me.ActivityPlanDsc = Me.StudyItemDsc & " With " & Me.FirstName & " " & LastName
        Else
            Me.ActivityPlanDsc = Me.StudyItemDsc & " - " & Me.LessonType
            If Me.LessonGroup <> "" Then
                Me.ActivityPlanDsc = Me.ActivityPlanDsc & " - " & Me.LessonGroup
            End If
        End If

        If Me.RoomDsc <> "" Then
            ' The room is added last to either form, giving for example "Piano - G in Room 2".
            Me.ActivityPlanDsc = Me.ActivityPlanDsc & " in " & Me.RoomDsc
        End If
        ' ActivityDsc joins the study name and item, as in "Music: Piano".
        Me.ActivityDsc = Me.StudyName & ": " & Me.StudyItemDsc

        Return True
    End Function

End Class ' End of Part Class
