' Exposes fields from the activity, exam board, exam board grade and exam session applicant
' records linked to this exam record, each as a value, a localized label and a visibility flag.
' Each value getter reads from its lookup object (Activity_ActivityLK, ExamBoard_ExamBoardLK,
' ExamBoardGrade_ExamBoardGradeLK or ExamSessionApplicant_ExamSessionApplicantLK). In design mode
' it returns a fixed placeholder, and when the lookup is absent it returns Nothing. Labels ask the
' UserGetLabelDsc hook first and fall back to XperiosLanguage text. Visibility asks
' UserCodeCheckVisibility first; when that hook gives no answer, Edit mode may hide an empty value
' and every other mode shows the field.
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Partial Public Class ExamRecordViewModel

#Region "View Bindings"

    ''' <summary>
    ''' Activity_ResourceGroup is tested with HasValue, so it is read as a nullable value. In Edit
    ''' mode a missing value hides the field, while every other mode shows it even when empty.
    ''' </summary>
    Public ReadOnly Property Activity_ResourceGroup_Visible As Boolean
        Get
            ' The user-code hook is asked first. Hide and Show are final answers, and only
            ' Notspecified falls through to the default rules below. The same order is used by
            ' every visibility property in this region.
            Select Case Me.UserCodeCheckVisibility("Activity_ResourceGroup")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' For example, in Edit mode with no resource group set, HasValue is False and
                    ' the field is hidden. With a group set, the field is shown.
                    If ViewMode = ViewModeEnum.Edit Then
                        If Me.Activity_ResourceGroup.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    ' This is reached only when the mode is not Edit, so read-only modes always
                    ' show the field, even with no value.
                    Return True
                ' Any CheckVisibilityEnum value other than the three handled above hides the
                ' field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' For a Boolean result, Return Nothing yields False. A missing activity lookup therefore looks
    ''' the same as an activity whose RequiresSubjects flag is False.
    ''' </summary>
    <VSEditor("tblActivity", "RequiresSubjects")> Public ReadOnly Property Activity_RequiresSubjects As Boolean
        Get
            ' In design mode the getter returns a fixed placeholder and never touches the lookup
            ' object, so designers can render the binding without loaded data.
            If Bootstrapper.IsDesignMode Then Return False

            Dim objData = Me.Activity_ActivityLK
            If objData Is Nothing Then Return Nothing

            Return objData.RequiresSubjects
        End Get
    End Property

    ''' <summary>
    ''' The label hook gets the field key and the variable a; when the hook returns True, whatever
    ''' it left in a becomes the label unchanged.
    ''' </summary>
    ReadOnly Property Activity_RequiresSubjects_Label As String
        Get
            Dim a = ""
            If Me.UserGetLabelDsc("Activity_RequiresSubjects", a) = False Then
                ' Only when the hook declines is the language table consulted, using the bare
                ' column key and an English default. For example, with no override and no
                ' translation, the result is "Requires Subjects".
                a = XperiosLanguage.GetLanguageString("RequiresSubjects", "Requires Subjects")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Activity_RequiresSubjects_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Activity_RequiresSubjects")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Both the Edit branch and the fall-through return True, so under Notspecified
                    ' this Boolean field is always shown. Only the hook can hide it.
                    If ViewMode = ViewModeEnum.Edit Then Return True

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is a nullable Guid, so a missing lookup yields an empty Nullable rather than a Guid
    ''' value. The matching visibility property relies on that distinction.
    ''' </summary>
    <VSEditor("tblActivity", "ReportDiscipline")> Public ReadOnly Property Activity_ReportDiscipline As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")

            Dim objData = Me.Activity_ActivityLK
            ' Returning Nothing here gives a Nullable with HasValue False. In Edit mode, the
            ' visibility property then treats the field as empty.
            If objData Is Nothing Then Return Nothing

            Return objData.ReportDiscipline
        End Get
    End Property

    ReadOnly Property Activity_ReportDiscipline_Label As String
        Get
            Dim a = ""
            If Me.UserGetLabelDsc("Activity_ReportDiscipline", a) = False Then
                a = XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Activity_ReportDiscipline_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Activity_ReportDiscipline")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' This ties visibility to the getter above, so a missing activity lookup
                        ' and a lookup with no ReportDiscipline both hide the field in Edit mode.
                        If Me.Activity_ReportDiscipline.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Archive has only a label and a visibility flag in this region. With no value to inspect, its
    ''' visibility cannot depend on emptiness.
    ''' </summary>
    ReadOnly Property Activity_Archive_Label As String
        Get
            Dim a = ""
            If Me.UserGetLabelDsc("Activity_Archive", a) = False Then
                ' The shared "Archive" language key is used, so the Activity, ExamBoard and
                ' ExamBoardGrade archive labels all resolve to the same text unless the hook gives
                ' each its own override.
                a = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Activity_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Activity_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Under Notspecified, Edit and non-Edit both return True, so the archive field
                    ' is hidden only by an explicit Hide from the hook.
                    If ViewMode = ViewModeEnum.Edit Then Return True

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The description comes from the activity group through the activity lookup, not from a
    ''' separate group lookup. The MaxLength in the attribute is metadata only; this getter does not
    ''' enforce it.
    ''' </summary>
    <VSEditor("tblActivityGroup", "ActivityGroupDsc", MaxLength:=30)> Public ReadOnly Property Activity_ActivityGroupDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ActivityGroupDsc Value)"

            Dim objData = Me.Activity_ActivityLK
            ' For a String result, Return Nothing gives a null reference rather than an empty
            ' string. Callers that format the value must allow for null.
            If objData Is Nothing Then Return Nothing

            Return objData.ActivityGroupDsc
        End Get
    End Property

    ReadOnly Property Activity_ActivityGroupDsc_Label As String
        Get
            Dim a = ""
            If Me.UserGetLabelDsc("Activity_ActivityGroupDsc", a) = False Then
                a = XperiosLanguage.GetLanguageString("ActivityGroupDsc", "Activity Group")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Activity_ActivityGroupDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Activity_ActivityGroupDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' In Visual Basic, comparing a string with "" by = treats Nothing as equal
                        ' to "". A missing lookup and a blank description therefore both hide the
                        ' field in Edit mode.
                        If Me.Activity_ActivityGroupDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is another field read through the activity lookup. Its design-mode placeholder names
    ''' the column so the designer shows where the value lands.
    ''' </summary>
    <VSEditor("tblTeacherActivityType", "TeacherActivityTypeDsc", MaxLength:=100)> Public ReadOnly Property Activity_TeacherActivityTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TeacherActivityTypeDsc Value)"

            Dim objData = Me.Activity_ActivityLK
            If objData Is Nothing Then Return Nothing

            Return objData.TeacherActivityTypeDsc
        End Get
    End Property

    ReadOnly Property Activity_TeacherActivityTypeDsc_Label As String
        Get
            Dim a = ""
            If Me.UserGetLabelDsc("Activity_TeacherActivityTypeDsc", a) = False Then
                a = XperiosLanguage.GetLanguageString("TeacherActivityTypeDsc", "Teacher Activity Type")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Activity_TeacherActivityTypeDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Activity_TeacherActivityTypeDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' A null description from a missing lookup counts as "" here, just as for
                        ' the activity group description.
                        If Me.Activity_TeacherActivityTypeDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The result is a plain Integer, so Return Nothing yields 0. A missing lookup is then
    ''' indistinguishable from a stored category of 0.
    ''' </summary>
    <VSEditor("tblTeacherActivityType", "TeacherActivityCategory")> Public ReadOnly Property Activity_TeacherActivityCategory As Integer
        Get
            ' The placeholder is 1 rather than 0. This keeps the field visible in the designer,
            ' because 0 is the value Edit mode hides.
            If Bootstrapper.IsDesignMode Then Return 1

            Dim objData = Me.Activity_ActivityLK
            If objData Is Nothing Then Return Nothing

            Return objData.TeacherActivityCategory
        End Get
    End Property

    ReadOnly Property Activity_TeacherActivityCategory_Label As String
        Get
            Dim a = ""
            If Me.UserGetLabelDsc("Activity_TeacherActivityCategory", a) = False Then
                a = XperiosLanguage.GetLanguageString("TeacherActivityCategory", "Teacher Activity Category")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Activity_TeacherActivityCategory_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Activity_TeacherActivityCategory")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Comparing an Integer with Nothing compares it with 0. For example, a
                        ' category of 0, or no activity lookup at all, hides the field in Edit
                        ' mode, while a category of 2 shows it.
                        If Me.Activity_TeacherActivityCategory = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Exam board fields read from ExamBoard_ExamBoardLK, a different lookup from the activity
    ''' fields above. One lookup can be present while the other is absent.
    ''' </summary>
    <VSEditor("tblExamBoard", "ExamBoardName", MaxLength:=50)> Public ReadOnly Property ExamBoard_ExamBoardName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ExamBoardName Value)"

            Dim objData = Me.ExamBoard_ExamBoardLK
            If objData Is Nothing Then Return Nothing

            Return objData.ExamBoardName
        End Get
    End Property

    ReadOnly Property ExamBoard_ExamBoardName_Label As String
        Get
            Dim a = ""
            If Me.UserGetLabelDsc("ExamBoard_ExamBoardName", a) = False Then
                a = XperiosLanguage.GetLanguageString("ExamBoardName", "Exam Board Name")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property ExamBoard_ExamBoardName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamBoard_ExamBoardName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Blank and missing exam board names both compare equal to "", so either
                        ' one hides the field in Edit mode.
                        If Me.ExamBoard_ExamBoardName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This reuses the shared "Archive" language key. Only the hook key differs from the other
    ''' archive labels, which is what allows per-record overrides.
    ''' </summary>
    ReadOnly Property ExamBoard_Archive_Label As String
        Get
            Dim a = ""
            If Me.UserGetLabelDsc("ExamBoard_Archive", a) = False Then
                a = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property ExamBoard_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamBoard_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then Return True

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' GradeCnt is a nullable Integer read from the exam board lookup. A missing lookup gives an
    ''' empty Nullable, while the design-mode value is 1.
    ''' </summary>
    <VSEditor("", "GradeCnt")> Public ReadOnly Property ExamBoard_GradeCnt As System.Nullable(Of Integer)
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            Dim objData = Me.ExamBoard_ExamBoardLK
            If objData Is Nothing Then Return Nothing

            Return objData.GradeCnt
        End Get
    End Property

    ReadOnly Property ExamBoard_GradeCnt_Label As String
        Get
            Dim a = ""
            If Me.UserGetLabelDsc("ExamBoard_GradeCnt", a) = False Then
                a = XperiosLanguage.GetLanguageString("GradeCnt", "Grade Cnt")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property ExamBoard_GradeCnt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamBoard_GradeCnt")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' The comparison is lifted over Nullable. A count of 0 gives True and
                        ' hides the field. A count of 3 gives False and shows it. With no value,
                        ' the comparison yields Nothing, which If treats as not true, so the field
                        ' is shown.
                        If Me.ExamBoard_GradeCnt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Grade fields read from ExamBoardGrade_ExamBoardGradeLK. That lookup is separate from the
    ''' exam board lookup used by the exam board fields above.
    ''' </summary>
    <VSEditor("tblExamBoardGrade", "ExamBoardGradeDsc", MaxLength:=50)> Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ExamBoardGradeDsc Value)"

            Dim objData = Me.ExamBoardGrade_ExamBoardGradeLK
            If objData Is Nothing Then Return Nothing

            Return objData.ExamBoardGradeDsc
        End Get
    End Property

    ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc_Label As String
        Get
            Dim a = ""
            If Me.UserGetLabelDsc("ExamBoardGrade_ExamBoardGradeDsc", a) = False Then
                a = XperiosLanguage.GetLanguageString("ExamBoardGradeDsc", "Exam Board Grade")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamBoardGrade_ExamBoardGradeDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' A null description from a missing grade lookup compares equal to "", so
                        ' in Edit mode it hides the field just as a blank description does.
                        If Me.ExamBoardGrade_ExamBoardGradeDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is a non-nullable Guid, so Return Nothing yields Guid.Empty. Callers cannot tell a
    ''' missing lookup apart by HasValue.
    ''' </summary>
    <VSEditor("tblExamBoardGrade", "ExamBoard")> Public ReadOnly Property ExamBoardGrade_ExamBoard As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim objData = Me.ExamBoardGrade_ExamBoardGradeLK
            If objData Is Nothing Then Return Nothing

            ' This returns the grade's exam board key exactly as stored on the grade lookup. It is
            ' not looked up against ExamBoard_ExamBoardLK.
            Return objData.ExamBoard
        End Get
    End Property

    Public ReadOnly Property ExamBoardGrade_ExamBoard_Label As String
        Get
            Dim a = ""
            If Me.UserGetLabelDsc("ExamBoardGrade_ExamBoard", a) = False Then
                a = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property ExamBoardGrade_ExamBoard_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamBoardGrade_ExamBoard")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' There is no emptiness test in Edit mode, because the non-nullable Guid has
                    ' no HasValue to check. The field is shown in every mode unless the hook hides
                    ' it.
                    If ViewMode = ViewModeEnum.Edit Then Return True

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property ExamBoardGrade_Archive_Label As String
        Get
            Dim a = ""
            If Me.UserGetLabelDsc("ExamBoardGrade_Archive", a) = False Then
                a = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property ExamBoardGrade_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamBoardGrade_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' The grade archive field follows the same rule as the other archive flags:
                    ' under Notspecified, it is shown in all modes.
                    If ViewMode = ViewModeEnum.Edit Then Return True

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Applicant fields read from ExamSessionApplicant_ExamSessionApplicantLK. ExamSession is a
    ''' non-nullable Guid, so a missing lookup gives Guid.Empty, not an empty Nullable.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "ExamSession")> Public ReadOnly Property ExamSessionApplicant_ExamSession As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim objData = Me.ExamSessionApplicant_ExamSessionApplicantLK
            If objData Is Nothing Then Return Nothing

            Return objData.ExamSession
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ExamSession_Label As String
        Get
            Dim a = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_ExamSession", a) = False Then
                a = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ExamSession_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_ExamSession")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Because the session key is non-nullable, Edit mode applies no emptiness
                    ' check and the field stays visible unless the hook hides it.
                    If ViewMode = ViewModeEnum.Edit Then Return True

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' PupilID, Debtor, Booker and InvoiceTransID are nullable Guids. Each yields an empty Nullable
    ''' when the applicant lookup is missing and a fixed placeholder Guid in design mode.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "PupilID")> Public ReadOnly Property ExamSessionApplicant_PupilID As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")

            Dim objData = Me.ExamSessionApplicant_ExamSessionApplicantLK
            If objData Is Nothing Then Return Nothing

            Return objData.PupilID
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_PupilID_Label As String
        Get
            Dim a = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_PupilID", a) = False Then
                a = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_PupilID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_PupilID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' A missing applicant lookup and an applicant with no pupil set both leave
                        ' HasValue False, so both hide the field in Edit mode.
                        If Me.ExamSessionApplicant_PupilID.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblExamSessionApplicant", "Debtor")> Public ReadOnly Property ExamSessionApplicant_Debtor As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")

            Dim objData = Me.ExamSessionApplicant_ExamSessionApplicantLK
            If objData Is Nothing Then Return Nothing

            Return objData.Debtor
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Debtor_Label As String
        Get
            Dim a = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_Debtor", a) = False Then
                a = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Debtor_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_Debtor")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' This uses the same nullable test as PupilID. For example, an applicant
                        ' whose Debtor is unset is hidden in Edit mode but shown when not editing.
                        If Me.ExamSessionApplicant_Debtor.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblExamSessionApplicant", "Booker")> Public ReadOnly Property ExamSessionApplicant_Booker As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")

            Dim objData = Me.ExamSessionApplicant_ExamSessionApplicantLK
            If objData Is Nothing Then Return Nothing

            Return objData.Booker
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Booker_Label As String
        Get
            Dim a = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_Booker", a) = False Then
                a = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Booker_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_Booker")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Booker visibility follows the same rule: it is hidden in Edit mode only
                        ' when the getter yields no value.
                        If Me.ExamSessionApplicant_Booker.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblExamSessionApplicant", "InvoiceTransID")> Public ReadOnly Property ExamSessionApplicant_InvoiceTransID As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")

            Dim objData = Me.ExamSessionApplicant_ExamSessionApplicantLK
            If objData Is Nothing Then Return Nothing

            Return objData.InvoiceTransID
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_InvoiceTransID_Label As String
        Get
            Dim a = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_InvoiceTransID", a) = False Then
                a = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_InvoiceTransID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_InvoiceTransID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' When no invoice transaction is linked, HasValue is False, which hides
                        ' the field in Edit mode.
                        If Me.ExamSessionApplicant_InvoiceTransID.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Status is a one-character code; MaxLength 1 in the attribute records that width. The
    ''' design-mode placeholder "A" is one of the codes mapped by the formatted property below.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "Status", MaxLength:=1)> Public ReadOnly Property ExamSessionApplicant_Status As String
        Get
            If Bootstrapper.IsDesignMode Then Return "A"

            Dim objData = Me.ExamSessionApplicant_ExamSessionApplicantLK
            If objData Is Nothing Then Return Nothing

            Return objData.Status
        End Get
    End Property

    ''' <summary>
    ''' This turns the raw status code into display text. A formatting hook may supply the text
    ''' first; otherwise the code is mapped in place.
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_Status_Formatted As String
        Get
            Dim a = ""
            ' When UserGetFormattedValue returns True, whatever it left in a is returned as is,
            ' and the built-in code table is skipped entirely.
            If Me.UserGetFormattedValue("ExamSessionApplicant_Status", a) = False Then
                ' The Nothing check runs before the Select, so a missing applicant lookup returns
                ' an empty string rather than going through the code comparisons.
                If Me.ExamSessionApplicant_Status Is Nothing Then
                    Return ""
                End If

                ' The codes are compared exactly with ordinary string equality. For example, "C"
                ' gives "Cancelled", and "M" gives "Modification Requested".
                Select Case Me.ExamSessionApplicant_Status
                    Case "A"
                        Return "Active"
                    Case "C"
                        Return "Cancelled"
                    Case "M"
                        Return "Modification Requested"
                    Case "R"
                        Return "Requested Cancellation"
                    ' Any unrecognised code, such as a lowercase "a" or a blank string, displays
                    ' as an empty string rather than as the raw code.
                    Case Else
                        Return ""
                End Select
            End If
            Return a
        End Get
    End Property

    ReadOnly Property ExamSessionApplicant_Status_Label As String
        Get
            Dim a = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_Status", a) = False Then
                ' The label uses the generic "Status" language key. A hook override keyed on
                ' ExamSessionApplicant_Status is the way to give it a record-specific caption.
                a = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Status_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_Status")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' This tests the raw code, not the formatted text. A stored unrecognised
                        ' code therefore stays visible in Edit mode even though its formatted text
                        ' is empty.
                        If Me.ExamSessionApplicant_Status = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' There is one visibility flag for each status code mapped in the formatted property, each
    ''' asked under its own hook key. None of them depends on ViewMode or on the current status.
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_Status_Active_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_Status_Active")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Without a hook answer, every status option is shown, including in Edit mode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The hook key for the "C" code is ExamSessionApplicant_Status_Cancelled, built from the
    ''' option's display name.
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_Status_Cancelled_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_Status_Cancelled")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key for the "M" code drops the space from "Modification Requested", so user code must
    ''' use ExamSessionApplicant_Status_ModificationRequested exactly.
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_Status_ModificationRequested_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_Status_ModificationRequested")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The "R" option is keyed as ExamSessionApplicant_Status_RequestedCancellation. Hide and Show
    ''' from the hook are applied here exactly as for the other options.
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_Status_RequestedCancellation_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_Status_RequestedCancellation")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is a non-nullable Date, so Return Nothing yields Date.MinValue. Display code cannot
    ''' tell a missing applicant lookup apart by null.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "ApplicationDateTime")> Public ReadOnly Property ExamSessionApplicant_ApplicationDateTime As Date
        Get
            ' The placeholder goes through CDate. CDate parses text under the current culture's
            ' rules, and the result is used only in design mode.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            Dim objData = Me.ExamSessionApplicant_ExamSessionApplicantLK
            If objData Is Nothing Then Return Nothing

            ' The stored application date and time are returned as the lookup holds them, with no
            ' formatting or time-zone conversion in this getter.
            Return objData.ApplicationDateTime
        End Get
    End Property

#End Region

End Class
