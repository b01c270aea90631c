' Exposes fields of the teacher record linked to this assignment as read-only bindable properties.
' Each value is read through TeacherID_TeacherLK with the null-conditional operator, so a missing
' teacher gives Nothing, False or 0 instead of throwing. Most fields come as a set: the value, a
' _Label whose text UserGetLabelDsc may override before a language-string default is used, and a
' _Visible flag. Date fields also have a _Formatted string that UserGetFormattedValue may override
' before a dd-MMM-yy default is used. Visibility first asks UserCodeCheckVisibility and otherwise
' falls back to a ViewMode rule that hides empty values only in View mode. Under
' Bootstrapper.IsDesignMode the value getters skip the lookup and return fixed placeholder values.
Imports System.Threading
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports SkiaSharp

Partial Public Class VisionAssignmentViewModel
    Inherits ListModifyItemBaseViewModel

        ''' <summary>
        ''' Teacher Date of Birth formatted data field.  (From tblTeacher - Foreign Key: TeacherID)
        ''' </summary>
        Public ReadOnly Property TeacherID_DOB_Formatted As String
            Get
                ' Starts as an empty string, so a date with no value and no override renders as
                ' blank text rather than Nothing.
                Dim lvalue As String = ""
                ' The user hook is checked before any default formatting. When it returns True,
                ' the getter returns whatever lvalue holds after that call and skips the date
                ' formatting.
                If Not UserGetFormattedValue("TeacherID_DOB", lvalue) Then
                    ' A nullable that has a value boxes as its underlying Date, so the dd-MMM-yy
                    ' specifier applies to it: a two-digit day, the abbreviated month name, then a
                    ' two-digit year. The month abbreviation comes from CurrentUICulture, so it
                    ' follows the interface language rather than the regional formatting culture.
                    If TeacherID_DOB.HasValue Then lvalue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DOB)
                End If
                Return lvalue
            End Get
        End Property

        ''' <summary>
        ''' Teacher Date of Birth label text.
        ''' </summary>
        Public ReadOnly Property TeacherID_DOB_Label As String
            Get
                Dim lvalue As String = ""
                ' The override lookup uses the prefixed property name TeacherID_DOB, not the bare
                ' column name. A True result returns lvalue as that call left it.
                If Not UserGetLabelDsc("TeacherID_DOB", lvalue) Then
                    ' The language lookup is keyed by the bare column name DOB and is given a
                    ' default text. This differs from the prefixed key used by the override lookup
                    ' above.
                    lvalue = XperiosLanguage.GetLanguageString("DOB", "DOB")
                End If
                Return lvalue
            End Get
        End Property

        ''' <summary>
        ''' Teacher Date of Birth visibility flag.
        ''' </summary>
        Public ReadOnly Property TeacherID_DOB_Visible As Boolean
            Get
                ' Visibility is decided in three tiers. An explicit Hide or Show from the
                ' user-code hook wins outright. Notspecified defers to the ViewMode rule below.
                ' Any other result hides the field.
                Dim lcv As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_DOB")
                If lcv = TortenixCoreEnums.CheckVisibilityEnum.Hide Then
                    Return False
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Show Then
                    Return True
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                    ' This is the default rule when no override applies. In View mode an empty
                    ' value hides the field, so read-only screens show no blank DOB row. In every
                    ' other mode the field stays visible whatever its value.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Worked case: the hook returns Notspecified, ViewMode is View, and
                            ' either the teacher lookup is Nothing or the teacher has no DOB.
                            ' TeacherID_DOB.HasValue is then False and the getter returns False.
                            ' The same record in any other mode returns True.
                            If Not TeacherID_DOB.HasValue Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Else
                    ' Reached only when the hook returns a value other than Hide, Show or
                    ' Notspecified. Such values hide the field.
                    Return False
                End If
            End Get
        End Property

    ''' <summary>
    ''' Teacher Qualified Teacher data field.  (From tblTeacher - Foreign Key: TeacherID)
    ''' </summary>
    <VSEditor("tblTeacher", "QualifiedTeacher")> Public ReadOnly Property TeacherID_QualifiedTeacher As Boolean
        Get
            ' Design mode returns False without touching TeacherID_TeacherLK, so a designer can
            ' render the checkbox with no teacher record loaded.
            If Bootstrapper.IsDesignMode Then Return False
            ' When the lookup is Nothing, the null-conditional yields an empty Boolean?, which If
            ' coalesces to False. Bindings therefore see the same False for a missing teacher as
            ' for a teacher who is not qualified.
            Return If(TeacherID_TeacherLK?.QualifiedTeacher, False)
        End Get
    End Property

        ''' <summary>
        ''' Teacher Qualified Teacher label text.
        ''' </summary>
        Public ReadOnly Property TeacherID_QualifiedTeacher_Label As String
            Get
                Dim lvalue As String = ""
                ' The override is keyed by the prefixed property name. Without an override, the
                ' QualifiedTeacher language key is used with Qualified Teacher as its default
                ' text.
                If Not UserGetLabelDsc("TeacherID_QualifiedTeacher", lvalue) Then
                    lvalue = XperiosLanguage.GetLanguageString("QualifiedTeacher", "Qualified Teacher")
                End If
                Return lvalue
            End Get
        End Property

        ''' <summary>
        ''' Teacher Qualified Teacher visibility flag.
        ''' </summary>
        Public ReadOnly Property TeacherID_QualifiedTeacher_Visible As Boolean
            Get
                Dim lcv As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_QualifiedTeacher")
                If lcv = TortenixCoreEnums.CheckVisibilityEnum.Hide Then
                    Return False
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Show Then
                    Return True
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                    ' Unlike the DOB rule, this Select has only a Case Else, so Notspecified gives
                    ' True in every mode. A Boolean has no empty state here, so an unchecked box
                    ' is still shown in View mode.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Else
                    ' Any hook result other than Hide, Show or Notspecified ends here and hides
                    ' the checkbox.
                    Return False
                End If
            End Get
        End Property

    ''' <summary>
    ''' Teacher DfE ENo data field.  (From tblTeacher - Foreign Key: TeacherID) (Max Length: 12)
    ''' </summary>
    <VSEditor("tblTeacher", "DfEENo", MaxLength:=12)> Public ReadOnly Property TeacherID_DfEENo As String
        Get
            ' The placeholder is a non-empty string, so in design mode the View-mode test in
            ' TeacherID_DfEENo_Visible treats the field as filled and keeps it visible.
            If Bootstrapper.IsDesignMode Then Return "(DfEENo Value)"
            ' No coalescing is done here. With no teacher loaded the result is Nothing, so callers
            ' must accept Nothing as well as text of up to the 12 characters the attribute
            ' declares.
            Return TeacherID_TeacherLK?.DfEENo
        End Get
    End Property

        ''' <summary>
        ''' Teacher DfE ENo label text.
        ''' </summary>
        Public ReadOnly Property TeacherID_DfEENo_Label As String
            Get
                Dim lvalue As String = ""
                ' A True result from the override hook returns lvalue as that call left it.
                ' Otherwise the DfEENo language key supplies the text.
                If Not UserGetLabelDsc("TeacherID_DfEENo", lvalue) Then
                    lvalue = XperiosLanguage.GetLanguageString("DfEENo", "Df EENo")
                End If
                Return lvalue
            End Get
        End Property

        ''' <summary>
        ''' Teacher DfE ENo visibility flag.
        ''' </summary>
        Public ReadOnly Property TeacherID_DfEENo_Visible As Boolean
            Get
                Dim lcv As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_DfEENo")
                If lcv = TortenixCoreEnums.CheckVisibilityEnum.Hide Then
                    Return False
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Show Then
                    Return True
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' The VB = operator treats Nothing and an empty string as equal. This
                            ' line therefore hides the field in View mode both when no teacher is
                            ' loaded and when the column is blank. Whitespace-only text is not
                            ' equal to "" and stays visible.
                            If TeacherID_DfEENo = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Else
                    Return False
                End If
            End Get
        End Property

    ''' <summary>
    ''' Teacher Travel Base data field.  (From tblTeacher - Foreign Key: TeacherID) (Max Length: 30)
    ''' </summary>
    <VSEditor("tblTeacher", "TravelBase", MaxLength:=30)> Public ReadOnly Property TeacherID_TravelBase As String
        Get
            ' Design mode returns fixed non-empty text in place of the lookup, so the field
            ' renders and counts as filled in the designer.
            If Bootstrapper.IsDesignMode Then Return "(TravelBase Value)"
            ' Passes the column text through as stored, with up to 30 characters per the
            ' attribute. A missing lookup gives Nothing.
            Return TeacherID_TeacherLK?.TravelBase
        End Get
    End Property

        ''' <summary>
        ''' Teacher Travel Base label text.
        ''' </summary>
        Public ReadOnly Property TeacherID_TravelBase_Label As String
            Get
                Dim lvalue As String = ""
                If Not UserGetLabelDsc("TeacherID_TravelBase", lvalue) Then
                    lvalue = XperiosLanguage.GetLanguageString("TravelBase", "Travel Base")
                End If
                Return lvalue
            End Get
        End Property

        ''' <summary>
        ''' Teacher Travel Base visibility flag.
        ''' </summary>
        Public ReadOnly Property TeacherID_TravelBase_Visible As Boolean
            Get
                ' The hook result is checked in order Hide, Show, Notspecified. Only Notspecified
                ' reaches the ViewMode test.
                Dim lcv As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_TravelBase")
                If lcv = TortenixCoreEnums.CheckVisibilityEnum.Hide Then
                    Return False
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Show Then
                    Return True
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Trace in View mode: a TravelBase of Nothing compares equal to "" and
                            ' the getter returns False; a TravelBase of "X1" returns True. In any
                            ' other mode the value is never inspected.
                            If TeacherID_TravelBase = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Else
                    Return False
                End If
            End Get
        End Property

    ''' <summary>
    ''' Teacher Area data field.  (From tblTeacher - Foreign Key: TeacherID)
    ''' </summary>
    <VSEditor("tblTeacher", "Area")> Public ReadOnly Property TeacherID_Area As System.Nullable(Of Guid)
        Get
            ' Design mode returns a Guid parsed from a fixed literal. HasValue is therefore True,
            ' and the View-mode rule keeps the field visible in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Area is held as a nullable Guid. With no teacher lookup, the null-conditional gives
            ' a Nullable(Of Guid) with no value rather than throwing.
            Return TeacherID_TeacherLK?.Area
        End Get
    End Property

        ''' <summary>
        ''' Teacher Area label text.
        ''' </summary>
        Public ReadOnly Property TeacherID_Area_Label As String
            Get
                Dim lvalue As String = ""
                If Not UserGetLabelDsc("TeacherID_Area", lvalue) Then
                    ' Area serves as both the language key and the default text passed to
                    ' GetLanguageString.
                    lvalue = XperiosLanguage.GetLanguageString("Area", "Area")
                End If
                Return lvalue
            End Get
        End Property

        ''' <summary>
        ''' Teacher Area visibility flag.
        ''' </summary>
        Public ReadOnly Property TeacherID_Area_Visible As Boolean
            Get
                Dim lcv As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_Area")
                If lcv = TortenixCoreEnums.CheckVisibilityEnum.Hide Then
                    Return False
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Show Then
                    Return True
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Only HasValue is tested, so any Guid counts as filled whatever its
                            ' contents. The record that Area refers to is not looked up here.
                            If Not TeacherID_Area.HasValue Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Else
                    Return False
                End If
            End Get
        End Property

    ''' <summary>
    ''' Teacher Faculty data field.  (From tblTeacher - Foreign Key: TeacherID)
    ''' </summary>
    <VSEditor("tblTeacher", "Faculty")> Public ReadOnly Property TeacherID_Faculty As System.Nullable(Of Guid)
        Get
            ' Design mode returns a parsed fixed Guid, as the Area getter does, so the Faculty
            ' field reports a value in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' This gives a Nullable(Of Guid) with no value when TeacherID_TeacherLK is Nothing,
            ' which the View-mode rule below treats as empty.
            Return TeacherID_TeacherLK?.Faculty
        End Get
    End Property

        ''' <summary>
        ''' Teacher Faculty label text.
        ''' </summary>
        Public ReadOnly Property TeacherID_Faculty_Label As String
            Get
                Dim lvalue As String = ""
                If Not UserGetLabelDsc("TeacherID_Faculty", lvalue) Then
                    lvalue = XperiosLanguage.GetLanguageString("Faculty", "Faculty")
                End If
                Return lvalue
            End Get
        End Property

        ''' <summary>
        ''' Teacher Faculty visibility flag.
        ''' </summary>
        Public ReadOnly Property TeacherID_Faculty_Visible As Boolean
            Get
                ' Hook results other than Hide, Show and Notspecified reach the final Else and
                ' hide the Faculty field.
                Dim lcv As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_Faculty")
                If lcv = TortenixCoreEnums.CheckVisibilityEnum.Hide Then
                    Return False
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Show Then
                    Return True
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Worked case: in View mode with Faculty absent, HasValue is False and
                            ' the getter returns False. In any other mode the getter returns True
                            ' even when Faculty is absent.
                            If Not TeacherID_Faculty.HasValue Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Else
                    Return False
                End If
            End Get
        End Property

    ''' <summary>
    ''' Teacher Line Manager data field.  (From tblTeacher - Foreign Key: TeacherID)
    ''' </summary>
    <VSEditor("tblTeacher", "LineManager")> Public ReadOnly Property TeacherID_LineManager As System.Nullable(Of Guid)
        Get
            ' Design mode returns a fixed parsed Guid, so the line manager field has a value to
            ' bind to without a teacher record.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' This only exposes the key held on the teacher record and does not resolve the
            ' referenced manager.
            Return TeacherID_TeacherLK?.LineManager
        End Get
    End Property

        ''' <summary>
        ''' Teacher Line Manager label text.
        ''' </summary>
        Public ReadOnly Property TeacherID_LineManager_Label As String
            Get
                Dim lvalue As String = ""
                If Not UserGetLabelDsc("TeacherID_LineManager", lvalue) Then
                    lvalue = XperiosLanguage.GetLanguageString("LineManager", "Line Manager")
                End If
                Return lvalue
            End Get
        End Property

        ''' <summary>
        ''' Teacher Line Manager visibility flag.
        ''' </summary>
        Public ReadOnly Property TeacherID_LineManager_Visible As Boolean
            Get
                Dim lcv As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_LineManager")
                If lcv = TortenixCoreEnums.CheckVisibilityEnum.Hide Then
                    Return False
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Show Then
                    Return True
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An absent LineManager hides the field only in View mode. Any Guid
                            ' value keeps it shown.
                            If Not TeacherID_LineManager.HasValue Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Else
                    Return False
                End If
            End Get
        End Property

    ''' <summary>
    ''' Teacher Teacher Qualification data field.  (From tblTeacher - Foreign Key: TeacherID) (Max Length: 1000)
    ''' </summary>
    <VSEditor("tblTeacher", "TeacherQualification", MaxLength:=1000)> Public ReadOnly Property TeacherID_TeacherQualification As String
        Get
            ' Placeholder text is returned in design mode, so the long-text field renders with
            ' non-empty content there.
            If Bootstrapper.IsDesignMode Then Return "(TeacherQualification Value)"
            ' Returns the qualification text as stored, up to the 1000 characters declared on the
            ' attribute, or Nothing when no teacher is loaded.
            Return TeacherID_TeacherLK?.TeacherQualification
        End Get
    End Property

        ''' <summary>
        ''' Teacher Teacher Qualification label text.
        ''' </summary>
        Public ReadOnly Property TeacherID_TeacherQualification_Label As String
            Get
                Dim lvalue As String = ""
                If Not UserGetLabelDsc("TeacherID_TeacherQualification", lvalue) Then
                    lvalue = XperiosLanguage.GetLanguageString("TeacherQualification", "Teacher Qualification")
                End If
                Return lvalue
            End Get
        End Property

        ''' <summary>
        ''' Teacher Teacher Qualification visibility flag.
        ''' </summary>
        Public ReadOnly Property TeacherID_TeacherQualification_Visible As Boolean
            Get
                Dim lcv As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_TeacherQualification")
                If lcv = TortenixCoreEnums.CheckVisibilityEnum.Hide Then
                    Return False
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Show Then
                    Return True
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Nothing and "" both hide the qualification field in View mode,
                            ' because VB string equality treats them as the same.
                            If TeacherID_TeacherQualification = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Else
                    Return False
                End If
            End Get
        End Property

    ''' <summary>
    ''' Teacher Bio Text data field.  (From tblTeacher - Foreign Key: TeacherID) (Max Length: 10000)
    ''' </summary>
    <VSEditor("tblTeacher", "BioText", MaxLength:=10000)> Public ReadOnly Property TeacherID_BioText As String
        Get
            ' Design mode returns short placeholder text in place of a biography that may be up to
            ' 10000 characters long.
            If Bootstrapper.IsDesignMode Then Return "(BioText Value)"
            ' The full BioText string is returned on every read without caching, so each binding
            ' refresh reads it again through TeacherID_TeacherLK.
            Return TeacherID_TeacherLK?.BioText
        End Get
    End Property

        ''' <summary>
        ''' Teacher Bio Text label text.
        ''' </summary>
        Public ReadOnly Property TeacherID_BioText_Label As String
            Get
                Dim lvalue As String = ""
                If Not UserGetLabelDsc("TeacherID_BioText", lvalue) Then
                    lvalue = XperiosLanguage.GetLanguageString("BioText", "Bio Text")
                End If
                Return lvalue
            End Get
        End Property

        ''' <summary>
        ''' Teacher Bio Text visibility flag.
        ''' </summary>
        Public ReadOnly Property TeacherID_BioText_Visible As Boolean
            Get
                Dim lcv As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_BioText")
                If lcv = TortenixCoreEnums.CheckVisibilityEnum.Hide Then
                    Return False
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Show Then
                    Return True
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode a blank or missing biography hides the field. In any
                            ' other mode it stays visible so the text can be seen or entered.
                            If TeacherID_BioText = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Else
                    Return False
                End If
            End Get
        End Property

    ''' <summary>
    ''' Teacher Vision Moderator data field.  (From tblTeacher - Foreign Key: TeacherID)
    ''' </summary>
    <VSEditor("tblTeacher", "VisionModerator")> Public ReadOnly Property TeacherID_VisionModerator As Boolean
        Get
            ' In design mode the checkbox is unticked and no teacher lookup is made.
            If Bootstrapper.IsDesignMode Then Return False
            ' If coalesces the Boolean? from the null-conditional to False when the teacher lookup
            ' is Nothing.
            Return If(TeacherID_TeacherLK?.VisionModerator, False)
        End Get
    End Property

        ''' <summary>
        ''' Teacher Vision Moderator label text.
        ''' </summary>
        Public ReadOnly Property TeacherID_VisionModerator_Label As String
            Get
                Dim lvalue As String = ""
                If Not UserGetLabelDsc("TeacherID_VisionModerator", lvalue) Then
                    lvalue = XperiosLanguage.GetLanguageString("VisionModerator", "Vision Moderator")
                End If
                Return lvalue
            End Get
        End Property

        ''' <summary>
        ''' Teacher Vision Moderator visibility flag.
        ''' </summary>
        Public ReadOnly Property TeacherID_VisionModerator_Visible As Boolean
            Get
                Dim lcv As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_VisionModerator")
                If lcv = TortenixCoreEnums.CheckVisibilityEnum.Hide Then
                    Return False
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Show Then
                    Return True
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                    ' The only branch is Case Else, so with no override this flag is True in every
                    ' ViewMode, including View with a False value.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Else
                    Return False
                End If
            End Get
        End Property

    ''' <summary>
    ''' Teacher Vision Administrator data field.  (From tblTeacher - Foreign Key: TeacherID)
    ''' </summary>
    <VSEditor("tblTeacher", "VisionAdministrator")> Public ReadOnly Property TeacherID_VisionAdministrator As Boolean
        Get
            ' Design mode returns False, so the administrator checkbox renders unticked in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing teacher coalesces to False here, the same value as a teacher who is not an
            ' administrator.
            Return If(TeacherID_TeacherLK?.VisionAdministrator, False)
        End Get
    End Property

        ''' <summary>
        ''' Teacher Vision Administrator label text.
        ''' </summary>
        Public ReadOnly Property TeacherID_VisionAdministrator_Label As String
            Get
                Dim lvalue As String = ""
                If Not UserGetLabelDsc("TeacherID_VisionAdministrator", lvalue) Then
                    lvalue = XperiosLanguage.GetLanguageString("VisionAdministrator", "Vision Administrator")
                End If
                Return lvalue
            End Get
        End Property

        ''' <summary>
        ''' Teacher Vision Administrator visibility flag.
        ''' </summary>
        Public ReadOnly Property TeacherID_VisionAdministrator_Visible As Boolean
            Get
                Dim lcv As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_VisionAdministrator")
                If lcv = TortenixCoreEnums.CheckVisibilityEnum.Hide Then
                    Return False
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Show Then
                    Return True
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                    ' Boolean fields skip the empty-value test, so Notspecified always yields True
                    ' for this checkbox.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Else
                    Return False
                End If
            End Get
        End Property

    ''' <summary>
    ''' Teacher DBSCheck data field.  (From tblTeacher - Foreign Key: TeacherID)
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheck")> Public ReadOnly Property TeacherID_DBSCheck As System.Nullable(Of Date)
        Get
            ' CDate parses the literal under the current culture. The resulting date gives the
            ' _Formatted and _Visible companions a value to work with in the designer.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Returns a Nullable(Of Date) with no value when no teacher is loaded.
            ' TeacherID_DBSCheck_Formatted then stays blank and View mode hides the field.
            Return TeacherID_TeacherLK?.DBSCheck
        End Get
    End Property

        ''' <summary>
        ''' Teacher DBSCheck formatted data field.  (From tblTeacher - Foreign Key: TeacherID)
        ''' </summary>
        Public ReadOnly Property TeacherID_DBSCheck_Formatted As String
            Get
                Dim lvalue As String = ""
                If Not UserGetFormattedValue("TeacherID_DBSCheck", lvalue) Then
                    ' Default formatting runs only when the override hook returns False and the
                    ' date has a value. Otherwise lvalue keeps either the hook's result or the
                    ' initial empty string.
                    If TeacherID_DBSCheck.HasValue Then lvalue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheck)
                End If
                Return lvalue
            End Get
        End Property

        ''' <summary>
        ''' Teacher DBSCheck label text.
        ''' </summary>
        Public ReadOnly Property TeacherID_DBSCheck_Label As String
            Get
                Dim lvalue As String = ""
                If Not UserGetLabelDsc("TeacherID_DBSCheck", lvalue) Then
                    lvalue = XperiosLanguage.GetLanguageString("DBSCheck", "DBSCheck")
                End If
                Return lvalue
            End Get
        End Property

        ''' <summary>
        ''' Teacher DBSCheck visibility flag.
        ''' </summary>
        Public ReadOnly Property TeacherID_DBSCheck_Visible As Boolean
            Get
                Dim lcv As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_DBSCheck")
                If lcv = TortenixCoreEnums.CheckVisibilityEnum.Hide Then
                    Return False
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Show Then
                    Return True
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' HasValue is the only test, so any stored date counts as filled,
                            ' whether it lies in the past or the future.
                            If Not TeacherID_DBSCheck.HasValue Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Else
                    Return False
                End If
            End Get
        End Property

    ''' <summary>
    ''' Teacher DBSCheckSubmit data field.  (From tblTeacher - Foreign Key: TeacherID)
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckSubmit")> Public ReadOnly Property TeacherID_DBSCheckSubmit As System.Nullable(Of Date)
        Get
            ' Design mode returns the same fixed parsed date as the other date fields.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' The submission date is passed through as a nullable and is not compared with the
            ' DBSCheck date.
            Return TeacherID_TeacherLK?.DBSCheckSubmit
        End Get
    End Property

        ''' <summary>
        ''' Teacher DBSCheckSubmit formatted data field.  (From tblTeacher - Foreign Key: TeacherID)
        ''' </summary>
        Public ReadOnly Property TeacherID_DBSCheckSubmit_Formatted As String
            Get
                Dim lvalue As String = ""
                If Not UserGetFormattedValue("TeacherID_DBSCheckSubmit", lvalue) Then
                    ' The format is the same as the other dates in this class, so a value with a
                    ' time part shows only its date portion.
                    If TeacherID_DBSCheckSubmit.HasValue Then lvalue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheckSubmit)
                End If
                Return lvalue
            End Get
        End Property

        ''' <summary>
        ''' Teacher DBSCheckSubmit label text.
        ''' </summary>
        Public ReadOnly Property TeacherID_DBSCheckSubmit_Label As String
            Get
                Dim lvalue As String = ""
                If Not UserGetLabelDsc("TeacherID_DBSCheckSubmit", lvalue) Then
                    lvalue = XperiosLanguage.GetLanguageString("DBSCheckSubmit", "DBSCheck Submit")
                End If
                Return lvalue
            End Get
        End Property

        ''' <summary>
        ''' Teacher DBSCheckSubmit visibility flag.
        ''' </summary>
        Public ReadOnly Property TeacherID_DBSCheckSubmit_Visible As Boolean
            Get
                Dim lcv As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_DBSCheckSubmit")
                If lcv = TortenixCoreEnums.CheckVisibilityEnum.Hide Then
                    Return False
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Show Then
                    Return True
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Trace: in View mode with no submission date the getter returns
                            ' False. In any other mode it returns True regardless of the date.
                            If Not TeacherID_DBSCheckSubmit.HasValue Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Else
                    Return False
                End If
            End Get
        End Property

    ''' <summary>
    ''' Teacher DBSCheckRef data field.  (From tblTeacher - Foreign Key: TeacherID) (Max Length: 30)
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)> Public ReadOnly Property TeacherID_DBSCheckRef As String
        Get
            ' Non-empty placeholder text keeps the reference field visible in the designer.
            If Bootstrapper.IsDesignMode Then Return "(DBSCheckRef Value)"
            ' The reference string of up to 30 characters is returned as stored. A missing teacher
            ' lookup gives Nothing.
            Return TeacherID_TeacherLK?.DBSCheckRef
        End Get
    End Property

        ''' <summary>
        ''' Teacher DBSCheckRef label text.
        ''' </summary>
        Public ReadOnly Property TeacherID_DBSCheckRef_Label As String
            Get
                Dim lvalue As String = ""
                If Not UserGetLabelDsc("TeacherID_DBSCheckRef", lvalue) Then
                    lvalue = XperiosLanguage.GetLanguageString("DBSCheckRef", "DBSCheck Ref")
                End If
                Return lvalue
            End Get
        End Property

        ''' <summary>
        ''' Teacher DBSCheckRef visibility flag.
        ''' </summary>
        Public ReadOnly Property TeacherID_DBSCheckRef_Visible As Boolean
            Get
                Dim lcv As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_DBSCheckRef")
                If lcv = TortenixCoreEnums.CheckVisibilityEnum.Hide Then
                    Return False
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Show Then
                    Return True
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A reference that is Nothing or empty hides the field in View mode.
                            ' Any other text, including spaces, shows it.
                            If TeacherID_DBSCheckRef = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Else
                    Return False
                End If
            End Get
        End Property

    ''' <summary>
    ''' Teacher DBSFormSentToContactDate data field.  (From tblTeacher - Foreign Key: TeacherID)
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormSentToContactDate")> Public ReadOnly Property TeacherID_DBSFormSentToContactDate As System.Nullable(Of Date)
        Get
            ' Design mode yields a fixed date, so the formatted and visibility properties have a
            ' value to work with.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' No value is returned when the teacher lookup is Nothing or the date column holds
            ' none.
            Return TeacherID_TeacherLK?.DBSFormSentToContactDate
        End Get
    End Property

        ''' <summary>
        ''' Teacher DBSFormSentToContactDate formatted data field.  (From tblTeacher - Foreign Key: TeacherID)
        ''' </summary>
        Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Formatted As String
            Get
                Dim lvalue As String = ""
                If Not UserGetFormattedValue("TeacherID_DBSFormSentToContactDate", lvalue) Then
                    ' An override from UserGetFormattedValue takes precedence. Without one, the
                    ' date is rendered as dd-MMM-yy in the UI culture.
                    If TeacherID_DBSFormSentToContactDate.HasValue Then lvalue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormSentToContactDate)
                End If
                Return lvalue
            End Get
        End Property

        ''' <summary>
        ''' Teacher DBSFormSentToContactDate label text.
        ''' </summary>
        Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Label As String
            Get
                Dim lvalue As String = ""
                If Not UserGetLabelDsc("TeacherID_DBSFormSentToContactDate", lvalue) Then
                    lvalue = XperiosLanguage.GetLanguageString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
                End If
                Return lvalue
            End Get
        End Property

        ''' <summary>
        ''' Teacher DBSFormSentToContactDate visibility flag.
        ''' </summary>
        Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Visible As Boolean
            Get
                Dim lcv As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_DBSFormSentToContactDate")
                If lcv = TortenixCoreEnums.CheckVisibilityEnum.Hide Then
                    Return False
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Show Then
                    Return True
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Only in View mode does a missing sent date hide this field. All
                            ' other modes show it.
                            If Not TeacherID_DBSFormSentToContactDate.HasValue Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Else
                    Return False
                End If
            End Get
        End Property

    ''' <summary>
    ''' Teacher DBSFormReturnedFromContactDate data field.  (From tblTeacher - Foreign Key: TeacherID)
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")> Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate As System.Nullable(Of Date)
        Get
            ' Design mode returns a fixed parsed date in place of the lookup.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' This is read independently of the sent date, so either date may have a value while
            ' the other does not.
            Return TeacherID_TeacherLK?.DBSFormReturnedFromContactDate
        End Get
    End Property

        ''' <summary>
        ''' Teacher DBSFormReturnedFromContactDate formatted data field.  (From tblTeacher - Foreign Key: TeacherID)
        ''' </summary>
        Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Formatted As String
            Get
                Dim lvalue As String = ""
                If Not UserGetFormattedValue("TeacherID_DBSFormReturnedFromContactDate", lvalue) Then
                    ' Stays an empty string when there is no override and no date, so the bound
                    ' text is blank.
                    If TeacherID_DBSFormReturnedFromContactDate.HasValue Then lvalue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormReturnedFromContactDate)
                End If
                Return lvalue
            End Get
        End Property

        ''' <summary>
        ''' Teacher DBSFormReturnedFromContactDate label text.
        ''' </summary>
        Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Label As String
            Get
                Dim lvalue As String = ""
                If Not UserGetLabelDsc("TeacherID_DBSFormReturnedFromContactDate", lvalue) Then
                    lvalue = XperiosLanguage.GetLanguageString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
                End If
                Return lvalue
            End Get
        End Property

        ''' <summary>
        ''' Teacher DBSFormReturnedFromContactDate visibility flag.
        ''' </summary>
        Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Visible As Boolean
            Get
                Dim lcv As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_DBSFormReturnedFromContactDate")
                If lcv = TortenixCoreEnums.CheckVisibilityEnum.Hide Then
                    Return False
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Show Then
                    Return True
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' HasValue False in View mode returns False. Every other mode returns
                            ' True.
                            If Not TeacherID_DBSFormReturnedFromContactDate.HasValue Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Else
                    Return False
                End If
            End Get
        End Property

    ''' <summary>
    ''' Teacher DBSCheckNotes data field.  (From tblTeacher - Foreign Key: TeacherID) (Max Length: 255)
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)> Public ReadOnly Property TeacherID_DBSCheckNotes As String
        Get
            ' Placeholder notes text is returned in design mode.
            If Bootstrapper.IsDesignMode Then Return "(DBSCheckNotes Value)"
            ' Returns the notes of up to 255 characters as stored, or Nothing when no teacher is
            ' loaded.
            Return TeacherID_TeacherLK?.DBSCheckNotes
        End Get
    End Property

        ''' <summary>
        ''' Teacher DBSCheckNotes label text.
        ''' </summary>
        Public ReadOnly Property TeacherID_DBSCheckNotes_Label As String
            Get
                Dim lvalue As String = ""
                If Not UserGetLabelDsc("TeacherID_DBSCheckNotes", lvalue) Then
                    lvalue = XperiosLanguage.GetLanguageString("DBSCheckNotes", "DBSCheck Notes")
                End If
                Return lvalue
            End Get
        End Property

        ''' <summary>
        ''' Teacher DBSCheckNotes visibility flag.
        ''' </summary>
        Public ReadOnly Property TeacherID_DBSCheckNotes_Visible As Boolean
            Get
                Dim lcv As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_DBSCheckNotes")
                If lcv = TortenixCoreEnums.CheckVisibilityEnum.Hide Then
                    Return False
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Show Then
                    Return True
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Nothing and "" compare equal under VB string rules, so both hide the
                            ' notes field in View mode.
                            If TeacherID_DBSCheckNotes = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Else
                    Return False
                End If
            End Get
        End Property

    ''' <summary>
    ''' Teacher EWCRegistrationExpires data field.  (From tblTeacher - Foreign Key: TeacherID)
    ''' </summary>
    <VSEditor("tblTeacher", "EWCRegistrationExpires")> Public ReadOnly Property TeacherID_EWCRegistrationExpires As System.Nullable(Of Date)
        Get
            ' The designer receives a fixed date, so the expiry field renders and reports a value.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Passes the expiry date through as a nullable and does not compare it with today's
            ' date.
            Return TeacherID_TeacherLK?.EWCRegistrationExpires
        End Get
    End Property

        ''' <summary>
        ''' Teacher EWCRegistrationExpires formatted data field.  (From tblTeacher - Foreign Key: TeacherID)
        ''' </summary>
        Public ReadOnly Property TeacherID_EWCRegistrationExpires_Formatted As String
            Get
                Dim lvalue As String = ""
                If Not UserGetFormattedValue("TeacherID_EWCRegistrationExpires", lvalue) Then
                    ' Only the date is formatted. Whether it has already passed has no effect on
                    ' the text produced.
                    If TeacherID_EWCRegistrationExpires.HasValue Then lvalue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_EWCRegistrationExpires)
                End If
                Return lvalue
            End Get
        End Property

        ''' <summary>
        ''' Teacher EWCRegistrationExpires label text.
        ''' </summary>
        Public ReadOnly Property TeacherID_EWCRegistrationExpires_Label As String
            Get
                Dim lvalue As String = ""
                If Not UserGetLabelDsc("TeacherID_EWCRegistrationExpires", lvalue) Then
                    lvalue = XperiosLanguage.GetLanguageString("EWCRegistrationExpires", "EWCRegistration Expires")
                End If
                Return lvalue
            End Get
        End Property

        ''' <summary>
        ''' Teacher EWCRegistrationExpires visibility flag.
        ''' </summary>
        Public ReadOnly Property TeacherID_EWCRegistrationExpires_Visible As Boolean
            Get
                Dim lcv As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_EWCRegistrationExpires")
                If lcv = TortenixCoreEnums.CheckVisibilityEnum.Hide Then
                    Return False
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Show Then
                    Return True
                ElseIf lcv = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Visibility depends only on whether an expiry date exists. An expired
                            ' date is still shown.
                            If Not TeacherID_EWCRegistrationExpires.HasValue Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Else
                    Return False
                End If
            End Get
        End Property

    ''' <summary>
    ''' Teacher EWCRegistrationCategory data field.  (From tblTeacher - Foreign Key: TeacherID)
    ''' </summary>
    <VSEditor("tblTeacher", "EWCRegistrationCategory")> Public ReadOnly Property TeacherID_EWCRegistrationCategory As Integer
        Get
            ' Design mode returns 0 without reading the teacher lookup.
            If Bootstrapper.IsDesignMode Then Return 0
            ' If coalesces the Integer? from the null-conditional to 0 when TeacherID_TeacherLK is
            ' Nothing. A missing teacher and a stored category of 0 therefore look the same to
            ' consumers.
            Return If(TeacherID_TeacherLK?.EWCRegistrationCategory, 0)
        End Get
    End Property

End Class
