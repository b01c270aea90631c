' Exposes fields of the teacher record reached through TeacherID_TeacherLK as read-only
' properties. Each field gets a value, a display label and usually a visibility flag, and date
' fields also get a formatted string. Every value getter returns a placeholder in design mode and
' otherwise reads the lookup through a null-conditional, so a missing teacher gives Nothing, or
' False for the two flags. Label, formatted and visibility getters first ask the user-code hooks
' (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility) and only apply built-in rules
' when the hook leaves the decision open. None of these properties store anything, so each read
' recomputes from the current lookup and ViewMode.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models

Partial Public Class PupilExamViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

    ''' <summary>
    ''' The visibility rule shared by the _Visible properties here: a user-code verdict wins
    ''' outright; with no verdict, the field is shown outside Lookup mode and, in Lookup mode, only
    ''' when it holds a value.
    ''' </summary>
    Public ReadOnly Property TeacherID_TravelBase_Visible As Boolean
        Get
            ' The hook is keyed by the property name without the _Visible suffix, so renaming a
            ' property means renaming its key string in the user code too.
            Dim ret As CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_TravelBase")

            If ret = CheckVisibilityEnum.Invisible Then Return False
            If ret = CheckVisibilityEnum.Visible Then Return True
            ' Any enum value other than Invisible, Visible or NotSet also hides the field, so a
            ' new enum member defaults to hidden here.
            If ret <> CheckVisibilityEnum.NotSet Then Return False

            ' Outside Lookup mode the field is shown even when empty.
            If ViewMode <> ViewModeEnum.Lookup Then Return True
            ' In VB, comparing a Nothing string with "" gives True, so both a missing teacher and
            ' a blank travel base hide the field in Lookup mode.
            If TeacherID_TravelBase = "" Then Return False

            Return True
        End Get
    End Property

    ''' <summary>
    ''' The attribute names the tblTeacher column this value comes from and a MaxLength of 10, the
    ''' same as the other pay code fields below.
    ''' </summary>
    <VSEditor("tblTeacher", "StdPayCode", MaxLength:=10)> _
    Public ReadOnly Property TeacherID_StdPayCode As String
        Get
            ' The design-mode placeholder lets a layout designer show sample text without any
            ' loaded teacher.
            If Bootstrapper.isDesignMode = True Then Return "(StdPayCode Value)"

            ' The null-conditional yields Nothing when no teacher lookup is loaded, rather than
            ' throwing.
            Return TeacherID_TeacherLK?.StdPayCode
        End Get
    End Property


    ''' <summary>
    ''' Label text comes from the user-code hook when it handles the key, or else from the shared
    ''' text table.
    ''' </summary>
    Public ReadOnly Property TeacherID_StdPayCode_Label As String
        Get
            Dim sDsc As String = ""

            ' When UserGetLabelDsc returns True, whatever sDsc holds after the call is returned
            ' unchanged; on False, GetTextString is asked for key "StdPayCode" with "Std Pay Code"
            ' as its default text.
            If UserGetLabelDsc("TeacherID_StdPayCode", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("StdPayCode", "Std Pay Code")

            Return sDsc
        End Get
    End Property

    Public ReadOnly Property TeacherID_StdPayCode_Visible As Boolean
        Get
            Dim ret As CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_StdPayCode")

            If ret = CheckVisibilityEnum.Invisible Then Return False
            If ret = CheckVisibilityEnum.Visible Then Return True
            If ret <> CheckVisibilityEnum.NotSet Then Return False

            If ViewMode <> ViewModeEnum.Lookup Then Return True
            If TeacherID_StdPayCode = "" Then Return False

            Return True
        End Get
    End Property

    <VSEditor("tblTeacher", "BackPayCode", MaxLength:=10)> _
    Public ReadOnly Property TeacherID_BackPayCode As String
        Get
            ' Design-mode placeholder, as for the other string fields.
            If Bootstrapper.isDesignMode = True Then Return "(BackPayCode Value)"

            ' Nothing when no teacher lookup is loaded.
            Return TeacherID_TeacherLK?.BackPayCode
        End Get
    End Property


    Public ReadOnly Property TeacherID_BackPayCode_Label As String
        Get
            Dim sDsc As String = ""

            ' Falls back to key "BackPayCode" with default "Back Pay Code" when the hook does not
            ' supply a label.
            If UserGetLabelDsc("TeacherID_BackPayCode", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("BackPayCode", "Back Pay Code")

            Return sDsc
        End Get
    End Property

    Public ReadOnly Property TeacherID_BackPayCode_Visible As Boolean
        Get
            Dim ret As CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_BackPayCode")

            If ret = CheckVisibilityEnum.Invisible Then Return False
            If ret = CheckVisibilityEnum.Visible Then Return True
            If ret <> CheckVisibilityEnum.NotSet Then Return False

            If ViewMode <> ViewModeEnum.Lookup Then Return True
            ' Nothing or "" both count as empty here, so the field is hidden in Lookup mode either
            ' way.
            If TeacherID_BackPayCode = "" Then Return False

            Return True
        End Get
    End Property

    <VSEditor("tblTeacher", "SickPayCode", MaxLength:=10)> _
    Public ReadOnly Property TeacherID_SickPayCode As String
        Get
            ' Design-mode placeholder text.
            If Bootstrapper.isDesignMode = True Then Return "(SickPayCode Value)"

            ' Nothing when no teacher lookup is loaded.
            Return TeacherID_TeacherLK?.SickPayCode
        End Get
    End Property


    Public ReadOnly Property TeacherID_SickPayCode_Label As String
        Get
            Dim sDsc As String = ""

            ' Falls back to key "SickPayCode" with default "Sick Pay Code".
            If UserGetLabelDsc("TeacherID_SickPayCode", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("SickPayCode", "Sick Pay Code")

            Return sDsc
        End Get
    End Property

    Public ReadOnly Property TeacherID_SickPayCode_Visible As Boolean
        Get
            Dim ret As CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_SickPayCode")

            If ret = CheckVisibilityEnum.Invisible Then Return False
            If ret = CheckVisibilityEnum.Visible Then Return True
            If ret <> CheckVisibilityEnum.NotSet Then Return False

            If ViewMode <> ViewModeEnum.Lookup Then Return True
            ' Hidden in Lookup mode when the sick pay code is Nothing or "".
            If TeacherID_SickPayCode = "" Then Return False

            Return True
        End Get
    End Property

    <VSEditor("tblTeacher", "ExpensesCode", MaxLength:=10)> _
    Public ReadOnly Property TeacherID_ExpensesCode As String
        Get
            If Bootstrapper.isDesignMode = True Then Return "(ExpensesCode Value)"

            ' Nothing when no teacher lookup is loaded.
            Return TeacherID_TeacherLK?.ExpensesCode
        End Get
    End Property


    Public ReadOnly Property TeacherID_ExpensesCode_Label As String
        Get
            Dim sDsc As String = ""

            ' Falls back to key "ExpensesCode" with default "Expenses Code".
            If UserGetLabelDsc("TeacherID_ExpensesCode", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("ExpensesCode", "Expenses Code")

            Return sDsc
        End Get
    End Property

    Public ReadOnly Property TeacherID_ExpensesCode_Visible As Boolean
        Get
            Dim ret As CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_ExpensesCode")

            If ret = CheckVisibilityEnum.Invisible Then Return False
            If ret = CheckVisibilityEnum.Visible Then Return True
            If ret <> CheckVisibilityEnum.NotSet Then Return False

            If ViewMode <> ViewModeEnum.Lookup Then Return True
            ' Hidden in Lookup mode when the expenses code is Nothing or "".
            If TeacherID_ExpensesCode = "" Then Return False

            Return True
        End Get
    End Property

    ''' <summary>
    ''' A Guid? field, so the attribute carries no MaxLength.
    ''' </summary>
    <VSEditor("tblTeacher", "Area")> _
    Public ReadOnly Property TeacherID_Area As Guid?
        Get
            ' Design mode returns a fixed Guid parsed from a literal, because a Guid property
            ' cannot show placeholder text.
            If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Nothing when no teacher lookup is loaded.
            Return TeacherID_TeacherLK?.Area
        End Get
    End Property


    Public ReadOnly Property TeacherID_Area_Label As String
        Get
            Dim sDsc As String = ""

            ' Key and default text are both "Area".
            If UserGetLabelDsc("TeacherID_Area", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("Area", "Area")

            Return sDsc
        End Get
    End Property

    Public ReadOnly Property TeacherID_Area_Visible As Boolean
        Get
            Dim ret As CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_Area")

            If ret = CheckVisibilityEnum.Invisible Then Return False
            If ret = CheckVisibilityEnum.Visible Then Return True
            If ret <> CheckVisibilityEnum.NotSet Then Return False

            If ViewMode <> ViewModeEnum.Lookup Then Return True
            ' Guid fields have no empty string, so the Lookup-mode emptiness test is Is Nothing
            ' instead of = "".
            If TeacherID_Area Is Nothing Then Return False

            Return True
        End Get
    End Property

    <VSEditor("tblTeacher", "Faculty")> _
    Public ReadOnly Property TeacherID_Faculty As Guid?
        Get
            If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Nothing when no teacher lookup is loaded.
            Return TeacherID_TeacherLK?.Faculty
        End Get
    End Property


    Public ReadOnly Property TeacherID_Faculty_Label As String
        Get
            Dim sDsc As String = ""

            ' Key and default text are both "Faculty".
            If UserGetLabelDsc("TeacherID_Faculty", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("Faculty", "Faculty")

            Return sDsc
        End Get
    End Property

    Public ReadOnly Property TeacherID_Faculty_Visible As Boolean
        Get
            Dim ret As CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_Faculty")

            If ret = CheckVisibilityEnum.Invisible Then Return False
            If ret = CheckVisibilityEnum.Visible Then Return True
            If ret <> CheckVisibilityEnum.NotSet Then Return False

            If ViewMode <> ViewModeEnum.Lookup Then Return True
            ' Hidden in Lookup mode only when the value is Nothing.
            If TeacherID_Faculty Is Nothing Then Return False

            Return True
        End Get
    End Property

    <VSEditor("tblTeacher", "TeacherContract")> _
    Public ReadOnly Property TeacherID_TeacherContract As Guid?
        Get
            If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Nothing when no teacher lookup is loaded.
            Return TeacherID_TeacherLK?.TeacherContract
        End Get
    End Property


    Public ReadOnly Property TeacherID_TeacherContract_Label As String
        Get
            Dim sDsc As String = ""

            ' The default text inserts a space: "Teacher Contract" for key "TeacherContract".
            If UserGetLabelDsc("TeacherID_TeacherContract", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("TeacherContract", "Teacher Contract")

            Return sDsc
        End Get
    End Property

    Public ReadOnly Property TeacherID_TeacherContract_Visible As Boolean
        Get
            Dim ret As CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_TeacherContract")

            If ret = CheckVisibilityEnum.Invisible Then Return False
            If ret = CheckVisibilityEnum.Visible Then Return True
            If ret <> CheckVisibilityEnum.NotSet Then Return False

            If ViewMode <> ViewModeEnum.Lookup Then Return True
            ' Hidden in Lookup mode only when the value is Nothing.
            If TeacherID_TeacherContract Is Nothing Then Return False

            Return True
        End Get
    End Property

    <VSEditor("tblTeacher", "LineManager")> _
    Public ReadOnly Property TeacherID_LineManager As Guid?
        Get
            If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Nothing when no teacher lookup is loaded.
            Return TeacherID_TeacherLK?.LineManager
        End Get
    End Property


    Public ReadOnly Property TeacherID_LineManager_Label As String
        Get
            Dim sDsc As String = ""

            ' Falls back to key "LineManager" with default "Line Manager".
            If UserGetLabelDsc("TeacherID_LineManager", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("LineManager", "Line Manager")

            Return sDsc
        End Get
    End Property

    Public ReadOnly Property TeacherID_LineManager_Visible As Boolean
        Get
            Dim ret As CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_LineManager")

            If ret = CheckVisibilityEnum.Invisible Then Return False
            If ret = CheckVisibilityEnum.Visible Then Return True
            If ret <> CheckVisibilityEnum.NotSet Then Return False

            If ViewMode <> ViewModeEnum.Lookup Then Return True
            ' Hidden in Lookup mode only when the value is Nothing.
            If TeacherID_LineManager Is Nothing Then Return False

            Return True
        End Get
    End Property

    ''' <summary>
    ''' A plain Boolean, not nullable, so callers never see Nothing for this flag.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionModerator")> _
    Public ReadOnly Property TeacherID_VisionModerator As Boolean
        Get
            ' Design mode returns False, since a flag has no placeholder text.
            If Bootstrapper.isDesignMode = True Then Return False

            ' The null-conditional gives Nothing when no teacher is loaded, and If(..., False)
            ' turns that into False.
            Return If(TeacherID_TeacherLK?.VisionModerator, False)
        End Get
    End Property


    Public ReadOnly Property TeacherID_VisionModerator_Label As String
        Get
            Dim sDsc As String = ""

            If UserGetLabelDsc("TeacherID_VisionModerator", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("VisionModerator", "Vision Moderator")

            Return sDsc
        End Get
    End Property

    ''' <summary>
    ''' With no hook verdict this always returns True: a Boolean has no empty state to test, so both
    ''' the Lookup and non-Lookup paths show the field, and only user code can hide it.
    ''' </summary>
    Public ReadOnly Property TeacherID_VisionModerator_Visible As Boolean
        Get
            Dim ret As CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_VisionModerator")

            If ret = CheckVisibilityEnum.Invisible Then Return False
            If ret = CheckVisibilityEnum.Visible Then Return True
            If ret <> CheckVisibilityEnum.NotSet Then Return False

            If ViewMode = ViewModeEnum.Lookup Then Return True

            Return True
        End Get
    End Property

    <VSEditor("tblTeacher", "VisionAdministrator")> _
    Public ReadOnly Property TeacherID_VisionAdministrator As Boolean
        Get
            If Bootstrapper.isDesignMode = True Then Return False

            ' A missing teacher reads as False, the same as a teacher whose flag is off.
            Return If(TeacherID_TeacherLK?.VisionAdministrator, False)
        End Get
    End Property


    Public ReadOnly Property TeacherID_VisionAdministrator_Label As String
        Get
            Dim sDsc As String = ""

            ' Falls back to key "VisionAdministrator" with default "Vision Administrator".
            If UserGetLabelDsc("TeacherID_VisionAdministrator", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("VisionAdministrator", "Vision Administrator")

            Return sDsc
        End Get
    End Property

    ''' <summary>
    ''' As with VisionModerator, returns True in every view mode unless the hook decides otherwise.
    ''' </summary>
    Public ReadOnly Property TeacherID_VisionAdministrator_Visible As Boolean
        Get
            Dim ret As CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_VisionAdministrator")

            If ret = CheckVisibilityEnum.Invisible Then Return False
            If ret = CheckVisibilityEnum.Visible Then Return True
            If ret <> CheckVisibilityEnum.NotSet Then Return False

            If ViewMode = ViewModeEnum.Lookup Then Return True

            Return True
        End Get
    End Property

    ''' <summary>
    ''' A Date? field, paired with a _Formatted property for display.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheck")> _
    Public ReadOnly Property TeacherID_DBSCheck As Date?
        Get
            ' The string literal is converted to the Date? return type, giving a fixed sample date
            ' in the designer.
            If Bootstrapper.isDesignMode = True Then Return "01-Jan-2000"

            ' Nothing when no teacher lookup is loaded.
            Return TeacherID_TeacherLK?.DBSCheck
        End Get
    End Property

    ''' <summary>
    ''' Display text for the date: the user-code hook first, then a built-in short format.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheck_Formatted As String
        Get
            Dim sDsc As String = ""

            ' If the hook returns True, its sDsc is used as is and the built-in format is skipped.
            If UserGetFormattedValue("TeacherID_DBSCheck", sDsc) = False Then
                ' A missing date returns "" rather than formatting Nothing.
                If TeacherID_DBSCheck Is Nothing Then Return sDsc

                ' A non-null Date? is formatted as its underlying Date, so dd-MMM-yy applies: a
                ' day of 5 prints as "05", the month as its abbreviated name in the current UI
                ' culture, and the year as two digits.
                sDsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheck)
            End If

            Return sDsc
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheck_Label As String
        Get
            Dim sDsc As String = ""

            ' Here the key and the default text are the same, "DBSCheck".
            If UserGetLabelDsc("TeacherID_DBSCheck", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("DBSCheck", "DBSCheck")

            Return sDsc
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheck_Visible As Boolean
        Get
            Dim ret As CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_DBSCheck")

            If ret = CheckVisibilityEnum.Invisible Then Return False
            If ret = CheckVisibilityEnum.Visible Then Return True
            If ret <> CheckVisibilityEnum.NotSet Then Return False

            If ViewMode <> ViewModeEnum.Lookup Then Return True
            ' Hidden in Lookup mode only when the date is Nothing.
            If TeacherID_DBSCheck Is Nothing Then Return False

            Return True
        End Get
    End Property

    <VSEditor("tblTeacher", "DBSCheckSubmit")> _
    Public ReadOnly Property TeacherID_DBSCheckSubmit As Date?
        Get
            ' Same string-to-date design-mode placeholder as DBSCheck.
            If Bootstrapper.isDesignMode = True Then Return "01-Jan-2000"

            ' Nothing when no teacher lookup is loaded.
            Return TeacherID_TeacherLK?.DBSCheckSubmit
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckSubmit_Formatted As String
        Get
            Dim sDsc As String = ""

            ' The hook takes precedence; otherwise Nothing gives "" and a value gets the dd-MMM-yy
            ' format in the UI culture.
            If UserGetFormattedValue("TeacherID_DBSCheckSubmit", sDsc) = False Then
                If TeacherID_DBSCheckSubmit Is Nothing Then Return sDsc

                sDsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheckSubmit)
            End If

            Return sDsc
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckSubmit_Label As String
        Get
            Dim sDsc As String = ""

            ' Falls back to key "DBSCheckSubmit" with default "DBSCheck Submit".
            If UserGetLabelDsc("TeacherID_DBSCheckSubmit", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("DBSCheckSubmit", "DBSCheck Submit")

            Return sDsc
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckSubmit_Visible As Boolean
        Get
            Dim ret As CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_DBSCheckSubmit")

            If ret = CheckVisibilityEnum.Invisible Then Return False
            If ret = CheckVisibilityEnum.Visible Then Return True
            If ret <> CheckVisibilityEnum.NotSet Then Return False

            If ViewMode <> ViewModeEnum.Lookup Then Return True
            ' Hidden in Lookup mode only when the date is Nothing.
            If TeacherID_DBSCheckSubmit Is Nothing Then Return False

            Return True
        End Get
    End Property

    ''' <summary>
    ''' A free-text reference with a MaxLength of 30, longer than the 10 used by the pay codes.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)> _
    Public ReadOnly Property TeacherID_DBSCheckRef As String
        Get
            If Bootstrapper.isDesignMode = True Then Return "(DBSCheckRef Value)"

            ' Nothing when no teacher lookup is loaded.
            Return TeacherID_TeacherLK?.DBSCheckRef
        End Get
    End Property


    Public ReadOnly Property TeacherID_DBSCheckRef_Label As String
        Get
            Dim sDsc As String = ""

            ' Falls back to key "DBSCheckRef" with default "DBSCheck Ref".
            If UserGetLabelDsc("TeacherID_DBSCheckRef", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("DBSCheckRef", "DBSCheck Ref")

            Return sDsc
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckRef_Visible As Boolean
        Get
            Dim ret As CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_DBSCheckRef")

            If ret = CheckVisibilityEnum.Invisible Then Return False
            If ret = CheckVisibilityEnum.Visible Then Return True
            If ret <> CheckVisibilityEnum.NotSet Then Return False

            If ViewMode <> ViewModeEnum.Lookup Then Return True
            ' Nothing or "" both hide the reference in Lookup mode.
            If TeacherID_DBSCheckRef = "" Then Return False

            Return True
        End Get
    End Property

    <VSEditor("tblTeacher", "DBSFormSentToContactDate")> _
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate As Date?
        Get
            ' Design-mode placeholder date converted from the string literal.
            If Bootstrapper.isDesignMode = True Then Return "01-Jan-2000"

            ' Nothing when no teacher lookup is loaded.
            Return TeacherID_TeacherLK?.DBSFormSentToContactDate
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Formatted As String
        Get
            Dim sDsc As String = ""

            ' The hook value is kept when it returns True; otherwise the built-in date formatting
            ' below runs.
            If UserGetFormattedValue("TeacherID_DBSFormSentToContactDate", sDsc) = False Then
                If TeacherID_DBSFormSentToContactDate Is Nothing Then Return sDsc

                ' Uses the same dd-MMM-yy pattern and UI culture as the other date fields, so they
                ' all display alike.
                sDsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormSentToContactDate)
            End If

            Return sDsc
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Label As String
        Get
            Dim sDsc As String = ""

            ' Falls back to key "DBSFormSentToContactDate" with default "DBSForm Sent To Contact
            ' Date".
            If UserGetLabelDsc("TeacherID_DBSFormSentToContactDate", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")

            Return sDsc
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Visible As Boolean
        Get
            Dim ret As CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_DBSFormSentToContactDate")

            If ret = CheckVisibilityEnum.Invisible Then Return False
            If ret = CheckVisibilityEnum.Visible Then Return True
            If ret <> CheckVisibilityEnum.NotSet Then Return False

            If ViewMode <> ViewModeEnum.Lookup Then Return True
            ' Hidden in Lookup mode only when the date is Nothing.
            If TeacherID_DBSFormSentToContactDate Is Nothing Then Return False

            Return True
        End Get
    End Property

    <VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")> _
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate As Date?
        Get
            If Bootstrapper.isDesignMode = True Then Return "01-Jan-2000"

            ' Nothing when no teacher lookup is loaded.
            Return TeacherID_TeacherLK?.DBSFormReturnedFromContactDate
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Formatted As String
        Get
            Dim sDsc As String = ""

            If UserGetFormattedValue("TeacherID_DBSFormReturnedFromContactDate", sDsc) = False Then
                ' A missing date shows as "" instead of a formatted value.
                If TeacherID_DBSFormReturnedFromContactDate Is Nothing Then Return sDsc

                ' The date is shown as dd-MMM-yy in the current UI culture.
                sDsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormReturnedFromContactDate)
            End If

            Return sDsc
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Label As String
        Get
            Dim sDsc As String = ""

            ' Falls back to key "DBSFormReturnedFromContactDate" with default "DBSForm Returned
            ' From Contact Date".
            If UserGetLabelDsc("TeacherID_DBSFormReturnedFromContactDate", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")

            Return sDsc
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Visible As Boolean
        Get
            Dim ret As CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_DBSFormReturnedFromContactDate")

            If ret = CheckVisibilityEnum.Invisible Then Return False
            If ret = CheckVisibilityEnum.Visible Then Return True
            If ret <> CheckVisibilityEnum.NotSet Then Return False

            If ViewMode <> ViewModeEnum.Lookup Then Return True
            ' Hidden in Lookup mode only when the date is Nothing.
            If TeacherID_DBSFormReturnedFromContactDate Is Nothing Then Return False

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Notes allow up to 255 characters, the largest MaxLength here.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)> _
    Public ReadOnly Property TeacherID_DBSCheckNotes As String
        Get
            If Bootstrapper.isDesignMode = True Then Return "(DBSCheckNotes Value)"

            ' Nothing when no teacher lookup is loaded.
            Return TeacherID_TeacherLK?.DBSCheckNotes
        End Get
    End Property


    Public ReadOnly Property TeacherID_DBSCheckNotes_Label As String
        Get
            Dim sDsc As String = ""

            ' Falls back to key "DBSCheckNotes" with default "DBSCheck Notes".
            If UserGetLabelDsc("TeacherID_DBSCheckNotes", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("DBSCheckNotes", "DBSCheck Notes")

            Return sDsc
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckNotes_Visible As Boolean
        Get
            Dim ret As CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_DBSCheckNotes")

            If ret = CheckVisibilityEnum.Invisible Then Return False
            If ret = CheckVisibilityEnum.Visible Then Return True
            If ret <> CheckVisibilityEnum.NotSet Then Return False

            If ViewMode <> ViewModeEnum.Lookup Then Return True
            ' Nothing or "" both hide the notes in Lookup mode.
            If TeacherID_DBSCheckNotes = "" Then Return False

            Return True
        End Get
    End Property

    <VSEditor("tblTeacher", "BOPAExpires")> _
    Public ReadOnly Property TeacherID_BOPAExpires As Date?
        Get
            ' Design-mode placeholder date converted from the string literal.
            If Bootstrapper.isDesignMode = True Then Return "01-Jan-2000"

            ' Nothing when no teacher lookup is loaded.
            Return TeacherID_TeacherLK?.BOPAExpires
        End Get
    End Property

    Public ReadOnly Property TeacherID_BOPAExpires_Formatted As String
        Get
            Dim sDsc As String = ""

            ' The hook takes precedence over the built-in formatting.
            If UserGetFormattedValue("TeacherID_BOPAExpires", sDsc) = False Then
                If TeacherID_BOPAExpires Is Nothing Then Return sDsc

                ' The expiry date is shown as dd-MMM-yy in the current UI culture.
                sDsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_BOPAExpires)
            End If

            Return sDsc
        End Get
    End Property

    Public ReadOnly Property TeacherID_BOPAExpires_Label As String
        Get
            Dim sDsc As String = ""

            ' Key and default text are both "BOPAExpires".
            If UserGetLabelDsc("TeacherID_BOPAExpires", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("BOPAExpires", "BOPAExpires")

            Return sDsc
        End Get
    End Property

    Public ReadOnly Property TeacherID_BOPAExpires_Visible As Boolean
        Get
            Dim ret As CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID_BOPAExpires")

            If ret = CheckVisibilityEnum.Invisible Then Return False
            If ret = CheckVisibilityEnum.Visible Then Return True
            If ret <> CheckVisibilityEnum.NotSet Then Return False

            If ViewMode <> ViewModeEnum.Lookup Then Return True
            ' Hidden in Lookup mode only when the date is Nothing.
            If TeacherID_BOPAExpires Is Nothing Then Return False

            Return True
        End Get
    End Property

    <VSEditor("tblTeacher", "BOPALocalAuthority")> _
    Public ReadOnly Property TeacherID_BOPALocalAuthority As Guid?
        Get
            ' Design mode returns a fixed Guid parsed from a literal, like the other Guid fields.
            If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Nothing when no teacher lookup is loaded.
            Return TeacherID_TeacherLK?.BOPALocalAuthority
        End Get
    End Property


    Public ReadOnly Property TeacherID_BOPALocalAuthority_Label As String
        Get
            Dim sDsc As String = ""

            ' Falls back to key "BOPALocalAuthority" with default "BOPALocal Authority" when
            ' UserGetLabelDsc returns False.
            If UserGetLabelDsc("TeacherID_BOPALocalAuthority", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("BOPALocalAuthority", "BOPALocal Authority")

            Return sDsc
        End Get
    End Property

End Class
