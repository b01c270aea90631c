' Exposes fields of the centre's manager, a teacher record reached through Manager_TeacherLK, as
' read-only view-model properties, each paired with a label and usually with a visibility flag,
' and, for dates, a formatted string. Every value getter first checks Bootstrapper.isDesignMode
' and returns a fixed placeholder. Otherwise it reads the teacher record with the null-conditional
' operator, so an absent record gives Nothing, or False for the Boolean fields. Label getters ask
' UserGetLabelDsc for a user override keyed by the property name, and only fall back to
' EnsembleViewModel.GetTextString when there is none. Visibility getters let
' UserCodeCheckVisibility force Hidden or Visible; otherwise they call the value getter and hide
' empty values only when ViewMode is ReadOnly.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

Partial Public Class CentreViewModel
    Inherits Tortenix.Core.ViewModels.RecordCardBaseViewModel(Of Tortenix.Models.CentreModel)
    Implements IContactTypeViewModel

#Region "Columns"
#Region "LK_Manager"

    ''' <summary>
    ''' The attribute ties this property to the BackPayCode column of tblTeacher with a MaxLength of
    ''' 10. The property has no setter, so its value changes only when the teacher record it reads
    ''' changes.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblTeacher", "BackPayCode", MaxLength:=10)>
    Public ReadOnly Property Manager_BackPayCode As String
        Get
            ' The design-mode check comes first and returns at once, so the designer shows a
            ' literal placeholder and never reaches the Manager_TeacherLK read below.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return "(BackPayCode Value)"
            ' The ?. operator yields Nothing instead of throwing when Manager_TeacherLK is
            ' Nothing, so a centre without a manager reads as having no back pay code.
            Return Manager_TeacherLK?.BackPayCode
        End Get
    End Property

    ''' <summary>
    ''' The label lookup runs in a fixed order: a user-defined label keyed by the full property name
    ''' wins, and the text resource is consulted only when UserGetLabelDsc returns False.
    ''' </summary>
    ReadOnly Property Manager_BackPayCode_Label As String
        Get
            'Default to the base label
            Dim desc As String = ""
            'Overwrite with any user labels
            If Not Me.UserGetLabelDsc("Manager_BackPayCode", desc) Then
                ' The resource key is the bare column name, without the Manager_ prefix used for
                ' the user override key, and the spaced English wording is the fallback text.
                desc = Tortenix.ViewModels.EnsembleViewModel.GetTextString("BackPayCode", "Back Pay Code")
            End If
            ' When the user lookup succeeded, desc holds whatever UserGetLabelDsc put in it, and
            ' the resource text is never fetched.
            Return desc
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided in three ways: an explicit user setting decides outright, and only the
    ''' fall-through case applies the mode and empty-value rules.
    ''' </summary>
    ReadOnly Property Manager_BackPayCode_Visible As Boolean
        Get
            ' The key passed is the property name with its Manager_ prefix, the same key the label
            ' getter uses for its user override.
            Select Case Me.UserCodeCheckVisibility("Manager_BackPayCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' Any result other than Hidden or Visible lands here, so the default rules apply
                ' to every value the enum has beyond those two.
                Case Else
                    'Not overridden by user.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        'Readonly - hide if empty
                        If Me.Manager_BackPayCode = "" Then
                            ' In Visual Basic, a Nothing string compares equal to "", so both a
                            ' missing manager and an empty code hide the field. For example, when
                            ' Manager_TeacherLK is Nothing, Manager_BackPayCode is Nothing, the
                            ' test is True, and False is returned.
                            Return False
                        Else
                            ' Any non-empty code counts as present, even a single space, because "
                            ' " = "" is False.
                            Return True
                        End If
                    Else
                        'else Editing - not hidden (edit mode will hide if necessary)
                        Return True
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The same mapping pattern as BackPayCode, this time to the SickPayCode column of tblTeacher,
    ''' again capped by MaxLength 10.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblTeacher", "SickPayCode", MaxLength:=10)>
    Public ReadOnly Property Manager_SickPayCode As String
        Get
            ' In the designer the column name inside brackets is shown as a sample value, so the
            ' layout can be checked without data.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return "(SickPayCode Value)"
            ' A missing manager record gives Nothing, which the visibility rule below treats as
            ' empty.
            Return Manager_TeacherLK?.SickPayCode
        End Get
    End Property

    ReadOnly Property Manager_SickPayCode_Label As String
        Get
            'Default to the base label
            Dim desc As String = ""
            'Overwrite with any user labels
            If Not Me.UserGetLabelDsc("Manager_SickPayCode", desc) Then
                ' The user override key Manager_SickPayCode and the resource key SickPayCode
                ' differ only by prefix; only the resource lookup supplies the English default
                ' "Sick Pay Code".
                desc = Tortenix.ViewModels.EnsembleViewModel.GetTextString("SickPayCode", "Sick Pay Code")
            End If
            Return desc
        End Get
    End Property

    ReadOnly Property Manager_SickPayCode_Visible As Boolean
        Get
            ' User visibility settings are looked up per property name, so hiding this field
            ' leaves the other manager pay codes unaffected.
            Select Case Me.UserCodeCheckVisibility("Manager_SickPayCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    'Not overridden by user.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        'Readonly - hide if empty
                        If Me.Manager_SickPayCode = "" Then
                            ' In read-only mode a Nothing or empty sick pay code hides the field.
                            ' In edit mode the same value still leaves it visible, because that
                            ' branch returns True unconditionally.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'else Editing - not hidden (edit mode will hide if necessary)
                        Return True
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Maps to the ExpensesCode column of tblTeacher with MaxLength 10, following the same value,
    ''' label and visibility trio as the other pay codes.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblTeacher", "ExpensesCode", MaxLength:=10)>
    Public ReadOnly Property Manager_ExpensesCode As String
        Get
            ' The design placeholder is non-empty, so in the designer the read-only rule below
            ' keeps the field visible.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return "(ExpensesCode Value)"
            ' The value is read on every call rather than stored, so it always reflects the
            ' teacher record currently held by Manager_TeacherLK.
            Return Manager_TeacherLK?.ExpensesCode
        End Get
    End Property

    ReadOnly Property Manager_ExpensesCode_Label As String
        Get
            'Default to the base label
            Dim desc As String = ""
            'Overwrite with any user labels
            If Not Me.UserGetLabelDsc("Manager_ExpensesCode", desc) Then
                ' The fallback text is used only when no user label exists for
                ' Manager_ExpensesCode.
                desc = Tortenix.ViewModels.EnsembleViewModel.GetTextString("ExpensesCode", "Expenses Code")
            End If
            Return desc
        End Get
    End Property

    ReadOnly Property Manager_ExpensesCode_Visible As Boolean
        Get
            ' The visibility getter calls Manager_ExpensesCode again in the default branch, so the
            ' visible state and the displayed value come from the same read path.
            Select Case Me.UserCodeCheckVisibility("Manager_ExpensesCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    'Not overridden by user.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        'Readonly - hide if empty
                        If Me.Manager_ExpensesCode = "" Then
                            ' An expenses code that is Nothing, because there is no manager or no
                            ' value, compares equal to "" and hides the field in read-only view.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'else Editing - not hidden (edit mode will hide if necessary)
                        Return True
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Maps to the Area column of tblTeacher. The value is a nullable Guid rather than text, so no
    ''' MaxLength is given.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblTeacher", "Area")>
    Public ReadOnly Property Manager_Area As System.Nullable(Of System.Guid)
        Get
            ' Guid.Parse turns the fixed literal into a Guid, which the Nullable return type wraps
            ' with HasValue True. The designer therefore treats the field as filled.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With no manager record, ?. yields a Nullable with no value, which is returned as
            ' Nothing.
            Return Manager_TeacherLK?.Area
        End Get
    End Property

    ReadOnly Property Manager_Area_Label As String
        Get
            'Default to the base label
            Dim desc As String = ""
            'Overwrite with any user labels
            If Not Me.UserGetLabelDsc("Manager_Area", desc) Then
                ' Here key and fallback text are both "Area", so without a user label or resource
                ' entry the label reads "Area".
                desc = Tortenix.ViewModels.EnsembleViewModel.GetTextString("Area", "Area")
            End If
            Return desc
        End Get
    End Property

    ReadOnly Property Manager_Area_Visible As Boolean
        Get
            ' The user override for Area is checked before any value is read, so a forced Hidden
            ' avoids touching the teacher record at all.
            Select Case Me.UserCodeCheckVisibility("Manager_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    'Not overridden by user.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        'Readonly - hide if empty
                        If Me.Manager_Area Is Nothing Then
                            ' For nullable Guids, "empty" means Is Nothing, which is True exactly
                            ' when the Nullable has no value. For example, an absent manager gives
                            ' Nothing, the test is True, and the field is hidden in read-only
                            ' view.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'else Editing - not hidden (edit mode will hide if necessary)
                        Return True
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Maps to the Faculty column of tblTeacher as a nullable Guid, following the same pattern as
    ''' Area.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblTeacher", "Faculty")>
    Public ReadOnly Property Manager_Faculty As System.Nullable(Of System.Guid)
        Get
            ' A placeholder Guid is returned in design mode so the field always has a value to
            ' show.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The ?. read yields Nothing for a centre whose manager record is absent.
            Return Manager_TeacherLK?.Faculty
        End Get
    End Property

    ReadOnly Property Manager_Faculty_Label As String
        Get
            'Default to the base label
            Dim desc As String = ""
            'Overwrite with any user labels
            If Not Me.UserGetLabelDsc("Manager_Faculty", desc) Then
                ' The fallback wording "Faculty" is used only when UserGetLabelDsc finds no label
                ' for Manager_Faculty.
                desc = Tortenix.ViewModels.EnsembleViewModel.GetTextString("Faculty", "Faculty")
            End If
            Return desc
        End Get
    End Property

    ReadOnly Property Manager_Faculty_Visible As Boolean
        Get
            ' The result of UserCodeCheckVisibility takes priority over both view mode and the
            ' Faculty value.
            Select Case Me.UserCodeCheckVisibility("Manager_Faculty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    'Not overridden by user.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        'Readonly - hide if empty
                        If Me.Manager_Faculty Is Nothing Then
                            ' In read-only mode a Faculty with no value is hidden; any Guid value
                            ' keeps it shown.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'else Editing - not hidden (edit mode will hide if necessary)
                        Return True
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Maps to the TeacherContract column of tblTeacher as a nullable Guid.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblTeacher", "TeacherContract")>
    Public ReadOnly Property Manager_TeacherContract As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns before the record is read, as in every other value getter here.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The value comes straight from the teacher record, or is Nothing when there is none.
            Return Manager_TeacherLK?.TeacherContract
        End Get
    End Property

    ReadOnly Property Manager_TeacherContract_Label As String
        Get
            'Default to the base label
            Dim desc As String = ""
            'Overwrite with any user labels
            If Not Me.UserGetLabelDsc("Manager_TeacherContract", desc) Then
                ' The spaced wording "Teacher Contract" is only the fallback; a resource entry for
                ' TeacherContract or a user label replaces it.
                desc = Tortenix.ViewModels.EnsembleViewModel.GetTextString("TeacherContract", "Teacher Contract")
            End If
            Return desc
        End Get
    End Property

    ReadOnly Property Manager_TeacherContract_Visible As Boolean
        Get
            ' The visibility key Manager_TeacherContract must be the same string used for this
            ' field's user label override, since both getters pass the property name.
            Select Case Me.UserCodeCheckVisibility("Manager_TeacherContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    'Not overridden by user.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        'Readonly - hide if empty
                        If Me.Manager_TeacherContract Is Nothing Then
                            ' A contract reference with no value hides the field in read-only
                            ' view, for example when the manager record is missing.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'else Editing - not hidden (edit mode will hide if necessary)
                        Return True
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Maps to the LineManager column of tblTeacher as a nullable Guid.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblTeacher", "LineManager")>
    Public ReadOnly Property Manager_LineManager As System.Nullable(Of System.Guid)
        Get
            ' In the designer a fixed Guid stands in, so the field counts as filled and stays
            ' visible.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing is returned when either the manager record or its LineManager value is
            ' absent.
            Return Manager_TeacherLK?.LineManager
        End Get
    End Property

    ReadOnly Property Manager_LineManager_Label As String
        Get
            'Default to the base label
            Dim desc As String = ""
            'Overwrite with any user labels
            If Not Me.UserGetLabelDsc("Manager_LineManager", desc) Then
                ' The fallback text "Line Manager" is used only when no user label for
                ' Manager_LineManager exists.
                desc = Tortenix.ViewModels.EnsembleViewModel.GetTextString("LineManager", "Line Manager")
            End If
            Return desc
        End Get
    End Property

    ReadOnly Property Manager_LineManager_Visible As Boolean
        Get
            ' Only the Hidden and Visible results override the default; every other result falls
            ' through to the empty-value rule.
            Select Case Me.UserCodeCheckVisibility("Manager_LineManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    'Not overridden by user.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        'Readonly - hide if empty
                        If Me.Manager_LineManager Is Nothing Then
                            ' An absent LineManager hides the field only in ReadOnly view mode;
                            ' edit mode shows it regardless.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'else Editing - not hidden (edit mode will hide if necessary)
                        Return True
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Maps to the VisionModerator column of tblTeacher. The property is a plain Boolean, so it
    ''' always has a value.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblTeacher", "VisionModerator")>
    Public ReadOnly Property Manager_VisionModerator() As Boolean
        Get
            ' Design mode shows False, the same value an absent record gives below.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return False
            ' The ?. operator on a Boolean member produces a Nullable(Of Boolean), and If(...,
            ' False) collapses it. A missing manager record therefore reads as False rather than
            ' as unknown.
            Return If(Manager_TeacherLK?.VisionModerator, False)
        End Get
    End Property

    ReadOnly Property Manager_VisionModerator_Label As String
        Get
            'Default to the base label
            Dim desc As String = ""
            'Overwrite with any user labels
            If Not Me.UserGetLabelDsc("Manager_VisionModerator", desc) Then
                ' The fallback wording "Vision Moderator" is used only when no user label exists.
                desc = Tortenix.ViewModels.EnsembleViewModel.GetTextString("VisionModerator", "Vision Moderator")
            End If
            Return desc
        End Get
    End Property

    ReadOnly Property Manager_VisionModerator_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Manager_VisionModerator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' Both branches return True: a Boolean is never empty, so there is nothing to
                ' hide, and the field stays visible in every view mode unless the user hides it.
                Case Else
                    'Not overridden by user.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        'ReadOnly - not hidden
                        Return True
                    Else
                        'else Editing - not hidden (edit mode will hide if necessary)
                        Return True
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Maps to the VisionAdministrator column of tblTeacher as a Boolean, following the same
    ''' pattern as VisionModerator.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblTeacher", "VisionAdministrator")>
    Public ReadOnly Property Manager_VisionAdministrator() As Boolean
        Get
            ' Design mode returns False without reading the record.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return False
            ' A missing manager or a False flag both read as False, so the two cases cannot be
            ' told apart through this property.
            Return If(Manager_TeacherLK?.VisionAdministrator, False)
        End Get
    End Property

    ReadOnly Property Manager_VisionAdministrator_Label As String
        Get
            'Default to the base label
            Dim desc As String = ""
            'Overwrite with any user labels
            If Not Me.UserGetLabelDsc("Manager_VisionAdministrator", desc) Then
                ' The user label for Manager_VisionAdministrator takes priority over the resource
                ' text "Vision Administrator".
                desc = Tortenix.ViewModels.EnsembleViewModel.GetTextString("VisionAdministrator", "Vision Administrator")
            End If
            Return desc
        End Get
    End Property

    ReadOnly Property Manager_VisionAdministrator_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Manager_VisionAdministrator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' Without a user override the field is shown in both read-only and edit modes,
                ' since the value is never tested here.
                Case Else
                    'Not overridden by user.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        'ReadOnly - not hidden
                        Return True
                    Else
                        'else Editing - not hidden (edit mode will hide if necessary)
                        Return True
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Maps to the DBSCheck column of tblTeacher as a nullable Date.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblTeacher", "DBSCheck")>
    Public ReadOnly Property Manager_DBSCheck As System.Nullable(Of Date)
        Get
            ' The string literal is turned into a Date by Visual Basic's implicit conversion,
            ' giving the designer a sample date to show.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            ' A missing manager record yields a Nullable with no value, which the formatted and
            ' visibility getters below both treat as empty.
            Return Manager_TeacherLK?.DBSCheck
        End Get
    End Property

    ''' <summary>
    ''' The formatted text is built in order: UserGetFormattedValue may supply the text first;
    ''' otherwise the date is rendered with the dd-MMM-yy pattern, and a missing date leaves the
    ''' empty string.
    ''' </summary>
    ReadOnly Property Manager_DBSCheck_Formatted As String
        Get
            ' The value starts as "", so a missing date with no user format returns an empty
            ' string rather than Nothing.
            Dim Value As String = ""
            If Not UserGetFormattedValue("Manager_DBSCheck", Value) Then
                If Manager_DBSCheck.HasValue Then
                    ' The UI culture drives the month abbreviation, so, for example, 5 March 2021
                    ' renders as 05-Mar-21 under an English culture. Manager_DBSCheck is evaluated
                    ' twice here, once for HasValue and once for formatting, and each call
                    ' re-reads the teacher record.
                    Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Manager_DBSCheck)
                End If
            End If
            Return Value
        End Get
    End Property

    ReadOnly Property Manager_DBSCheck_Label As String
        Get
            'Default to the base label
            Dim desc As String = ""
            'Overwrite with any user labels
            If Not Me.UserGetLabelDsc("Manager_DBSCheck", desc) Then
                ' The fallback text is the same as the key, so the default label reads DBSCheck
                ' without spacing.
                desc = Tortenix.ViewModels.EnsembleViewModel.GetTextString("DBSCheck", "DBSCheck")
            End If
            Return desc
        End Get
    End Property

    ReadOnly Property Manager_DBSCheck_Visible As Boolean
        Get
            ' The user setting is checked before the date is read, so a forced Visible shows the
            ' label even when there is no date.
            Select Case Me.UserCodeCheckVisibility("Manager_DBSCheck")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    'Not overridden by user.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        'Readonly - hide if empty
                        If Me.Manager_DBSCheck Is Nothing Then
                            ' A date with no value hides the field in read-only view; any date,
                            ' even the design placeholder, keeps it shown.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'else Editing - not hidden (edit mode will hide if necessary)
                        Return True
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Maps to the DBSCheckSubmit column of tblTeacher as a nullable Date.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblTeacher", "DBSCheckSubmit")>
    Public ReadOnly Property Manager_DBSCheckSubmit As System.Nullable(Of Date)
        Get
            ' The sample date string is implicitly converted to a Date in design mode.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            ' Nothing is returned when there is no manager record.
            Return Manager_TeacherLK?.DBSCheckSubmit
        End Get
    End Property

    ''' <summary>
    ''' The same two-step formatting as DBSCheck: a user format first, then the dd-MMM-yy pattern in
    ''' the current UI culture.
    ''' </summary>
    ReadOnly Property Manager_DBSCheckSubmit_Formatted As String
        Get
            Dim Value As String = ""
            If Not UserGetFormattedValue("Manager_DBSCheckSubmit", Value) Then
                If Manager_DBSCheckSubmit.HasValue Then
                    ' The format runs only when HasValue is True, so an absent submit date leaves
                    ' Value as "".
                    Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Manager_DBSCheckSubmit)
                End If
            End If
            Return Value
        End Get
    End Property

    ReadOnly Property Manager_DBSCheckSubmit_Label As String
        Get
            'Default to the base label
            Dim desc As String = ""
            'Overwrite with any user labels
            If Not Me.UserGetLabelDsc("Manager_DBSCheckSubmit", desc) Then
                ' The key DBSCheckSubmit falls back to "DBSCheck Submit" when there is no resource
                ' entry or user label.
                desc = Tortenix.ViewModels.EnsembleViewModel.GetTextString("DBSCheckSubmit", "DBSCheck Submit")
            End If
            Return desc
        End Get
    End Property

    ReadOnly Property Manager_DBSCheckSubmit_Visible As Boolean
        Get
            ' User visibility for this date is keyed separately from DBSCheck, so the two can be
            ' hidden independently.
            Select Case Me.UserCodeCheckVisibility("Manager_DBSCheckSubmit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    'Not overridden by user.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        'Readonly - hide if empty
                        If Me.Manager_DBSCheckSubmit Is Nothing Then
                            ' A submit date with no value is hidden only in read-only view.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'else Editing - not hidden (edit mode will hide if necessary)
                        Return True
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Maps to the DBSCheckRef text column of tblTeacher, with a MaxLength of 30, longer than the
    ''' pay codes.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)>
    Public ReadOnly Property Manager_DBSCheckRef As String
        Get
            ' In the designer a bracketed placeholder naming the column is shown.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return "(DBSCheckRef Value)"
            ' With no manager, the reference reads as Nothing.
            Return Manager_TeacherLK?.DBSCheckRef
        End Get
    End Property

    ReadOnly Property Manager_DBSCheckRef_Label As String
        Get
            'Default to the base label
            Dim desc As String = ""
            'Overwrite with any user labels
            If Not Me.UserGetLabelDsc("Manager_DBSCheckRef", desc) Then
                ' The fallback wording "DBSCheck Ref" is used when no user label or resource text
                ' exists.
                desc = Tortenix.ViewModels.EnsembleViewModel.GetTextString("DBSCheckRef", "DBSCheck Ref")
            End If
            Return desc
        End Get
    End Property

    ReadOnly Property Manager_DBSCheckRef_Visible As Boolean
        Get
            ' An explicit user Hidden or Visible result settles visibility before the reference is
            ' read.
            Select Case Me.UserCodeCheckVisibility("Manager_DBSCheckRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    'Not overridden by user.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        'Readonly - hide if empty
                        If Me.Manager_DBSCheckRef = "" Then
                            ' Both Nothing and "" count as empty here under Visual Basic string
                            ' comparison, so a missing manager hides the reference in read-only
                            ' view.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'else Editing - not hidden (edit mode will hide if necessary)
                        Return True
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Maps to the DBSFormSentToContactDate column of tblTeacher as a nullable Date.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblTeacher", "DBSFormSentToContactDate")>
    Public ReadOnly Property Manager_DBSFormSentToContactDate As System.Nullable(Of Date)
        Get
            ' The design-mode sample date comes from an implicitly converted string literal.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            ' The date is read afresh from the teacher record on each access.
            Return Manager_TeacherLK?.DBSFormSentToContactDate
        End Get
    End Property

    ''' <summary>
    ''' A user-supplied formatted value wins; otherwise a present date is shown as dd-MMM-yy and an
    ''' absent one as "".
    ''' </summary>
    ReadOnly Property Manager_DBSFormSentToContactDate_Formatted As String
        Get
            Dim Value As String = ""
            If Not UserGetFormattedValue("Manager_DBSFormSentToContactDate", Value) Then
                If Manager_DBSFormSentToContactDate.HasValue Then
                    ' The UI culture, not the formatting culture, decides month names here, so the
                    ' same date can read differently for users with different UI languages.
                    Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Manager_DBSFormSentToContactDate)
                End If
            End If
            Return Value
        End Get
    End Property

    ReadOnly Property Manager_DBSFormSentToContactDate_Label As String
        Get
            'Default to the base label
            Dim desc As String = ""
            'Overwrite with any user labels
            If Not Me.UserGetLabelDsc("Manager_DBSFormSentToContactDate", desc) Then
                ' The fallback "DBSForm Sent To Contact Date" is used only when both the user
                ' label and the resource lookup give nothing.
                desc = Tortenix.ViewModels.EnsembleViewModel.GetTextString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
            End If
            Return desc
        End Get
    End Property

    ReadOnly Property Manager_DBSFormSentToContactDate_Visible As Boolean
        Get
            ' The visibility key is the full property name, matching the keys used by this field's
            ' label and formatted getters.
            Select Case Me.UserCodeCheckVisibility("Manager_DBSFormSentToContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    'Not overridden by user.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        'Readonly - hide if empty
                        If Me.Manager_DBSFormSentToContactDate Is Nothing Then
                            ' A missing sent date hides the field in read-only view; edit mode
                            ' keeps it visible.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'else Editing - not hidden (edit mode will hide if necessary)
                        Return True
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Maps to the DBSFormReturnedFromContactDate column of tblTeacher as a nullable Date.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")>
    Public ReadOnly Property Manager_DBSFormReturnedFromContactDate As System.Nullable(Of Date)
        Get
            ' A sample date is shown in the designer so the field's layout can be checked.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            ' Nothing is returned for a centre without a manager record.
            Return Manager_TeacherLK?.DBSFormReturnedFromContactDate
        End Get
    End Property

    ''' <summary>
    ''' The formatted getter is independent of the visibility getter: it returns "" for a missing
    ''' date even when the field is forced visible.
    ''' </summary>
    ReadOnly Property Manager_DBSFormReturnedFromContactDate_Formatted As String
        Get
            Dim Value As String = ""
            If Not UserGetFormattedValue("Manager_DBSFormReturnedFromContactDate", Value) Then
                If Manager_DBSFormReturnedFromContactDate.HasValue Then
                    ' The dd-MMM-yy pattern with two-digit years renders, for example, 14 July
                    ' 2019 as 14-Jul-19 in an English UI culture.
                    Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Manager_DBSFormReturnedFromContactDate)
                End If
            End If
            Return Value
        End Get
    End Property

    ReadOnly Property Manager_DBSFormReturnedFromContactDate_Label As String
        Get
            'Default to the base label
            Dim desc As String = ""
            'Overwrite with any user labels
            If Not Me.UserGetLabelDsc("Manager_DBSFormReturnedFromContactDate", desc) Then
                ' The key and the English fallback follow the same split as the other DBS date
                ' labels.
                desc = Tortenix.ViewModels.EnsembleViewModel.GetTextString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
            End If
            Return desc
        End Get
    End Property

    ReadOnly Property Manager_DBSFormReturnedFromContactDate_Visible As Boolean
        Get
            ' A user Hidden result hides the returned date even when one is recorded.
            Select Case Me.UserCodeCheckVisibility("Manager_DBSFormReturnedFromContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    'Not overridden by user.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        'Readonly - hide if empty
                        If Me.Manager_DBSFormReturnedFromContactDate Is Nothing Then
                            ' With no returned date, the field is hidden in read-only view.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'else Editing - not hidden (edit mode will hide if necessary)
                        Return True
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Maps to the DBSCheckNotes text column of tblTeacher, with the largest MaxLength in this
    ''' region, 255.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)>
    Public ReadOnly Property Manager_DBSCheckNotes As String
        Get
            ' The designer shows a bracketed placeholder naming the column.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return "(DBSCheckNotes Value)"
            ' A missing manager record reads as Nothing, which counts as empty below.
            Return Manager_TeacherLK?.DBSCheckNotes
        End Get
    End Property

    ReadOnly Property Manager_DBSCheckNotes_Label As String
        Get
            'Default to the base label
            Dim desc As String = ""
            'Overwrite with any user labels
            If Not Me.UserGetLabelDsc("Manager_DBSCheckNotes", desc) Then
                ' The fallback text "DBSCheck Notes" applies only when no user label for
                ' Manager_DBSCheckNotes exists.
                desc = Tortenix.ViewModels.EnsembleViewModel.GetTextString("DBSCheckNotes", "DBSCheck Notes")
            End If
            Return desc
        End Get
    End Property

    ReadOnly Property Manager_DBSCheckNotes_Visible As Boolean
        Get
            ' The user visibility setting is checked first, as for every field in this region.
            Select Case Me.UserCodeCheckVisibility("Manager_DBSCheckNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    'Not overridden by user.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        'Readonly - hide if empty
                        If Me.Manager_DBSCheckNotes = "" Then
                            ' Empty notes and Nothing both compare equal to "", so either hides
                            ' the notes in read-only view.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'else Editing - not hidden (edit mode will hide if necessary)
                        Return True
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Maps to the BOPAExpires column of tblTeacher as a nullable Date.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblTeacher", "BOPAExpires")>
    Public ReadOnly Property Manager_BOPAExpires As System.Nullable(Of Date)
        Get
            ' The design-mode sample date is an implicitly converted string literal.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            ' The expiry date is read from the teacher record, or is Nothing if there is no
            ' record.
            Return Manager_TeacherLK?.BOPAExpires
        End Get
    End Property

    ''' <summary>
    ''' The same formatting order as the other dates: the user format first, then dd-MMM-yy, then ""
    ''' when there is no date.
    ''' </summary>
    ReadOnly Property Manager_BOPAExpires_Formatted As String
        Get
            Dim Value As String = ""
            If Not UserGetFormattedValue("Manager_BOPAExpires", Value) Then
                If Manager_BOPAExpires.HasValue Then
                    ' Formatting runs only for a date that has a value, so String.Format always
                    ' receives a date here.
                    Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Manager_BOPAExpires)
                End If
            End If
            Return Value
        End Get
    End Property

    ReadOnly Property Manager_BOPAExpires_Label As String
        Get
            'Default to the base label
            Dim desc As String = ""
            'Overwrite with any user labels
            If Not Me.UserGetLabelDsc("Manager_BOPAExpires", desc) Then
                ' Key and fallback are both BOPAExpires, so the default label reads as the
                ' unspaced column name.
                desc = Tortenix.ViewModels.EnsembleViewModel.GetTextString("BOPAExpires", "BOPAExpires")
            End If
            Return desc
        End Get
    End Property

    ReadOnly Property Manager_BOPAExpires_Visible As Boolean
        Get
            ' User overrides for Manager_BOPAExpires decide before the view mode is checked.
            Select Case Me.UserCodeCheckVisibility("Manager_BOPAExpires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    'Not overridden by user.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        'Readonly - hide if empty
                        If Me.Manager_BOPAExpires Is Nothing Then
                            ' A missing expiry date hides the field only in read-only view.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'else Editing - not hidden (edit mode will hide if necessary)
                        Return True
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Maps to the BOPALocalAuthority column of tblTeacher as a nullable Guid.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblTeacher", "BOPALocalAuthority")>
    Public ReadOnly Property Manager_BOPALocalAuthority As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns a Guid wrapped in the Nullable, so the field counts as filled.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing is returned when the manager record or its local authority value is absent.
            Return Manager_TeacherLK?.BOPALocalAuthority
        End Get
    End Property

    ReadOnly Property Manager_BOPALocalAuthority_Label As String
        Get
            'Default to the base label
            Dim desc As String = ""
            'Overwrite with any user labels
            If Not Me.UserGetLabelDsc("Manager_BOPALocalAuthority", desc) Then
                ' The fallback wording "BOPALocal Authority" is used when neither a user label nor
                ' resource text exists.
                desc = Tortenix.ViewModels.EnsembleViewModel.GetTextString("BOPALocalAuthority", "BOPALocal Authority")
            End If
            Return desc
        End Get
    End Property

    ReadOnly Property Manager_BOPALocalAuthority_Visible As Boolean
        Get
            ' Visibility follows the same three-way rule as the other Guid fields.
            Select Case Me.UserCodeCheckVisibility("Manager_BOPALocalAuthority")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    'Not overridden by user.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        'Readonly - hide if empty
                        If Me.Manager_BOPALocalAuthority Is Nothing Then
                            ' Is Nothing on the nullable Guid is True when it has no value, which
                            ' hides the field in read-only view.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'else Editing - not hidden (edit mode will hide if necessary)
                        Return True
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Maps to the NINumber text column of tblTeacher with a MaxLength of 20.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblTeacher", "NINumber", MaxLength:=20)>
    Public ReadOnly Property Manager_NINumber As String
        Get
            ' The designer shows a bracketed placeholder naming the column.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return "(NINumber Value)"
            ' With no manager record, the number reads as Nothing.
            Return Manager_TeacherLK?.NINumber
        End Get
    End Property

    ReadOnly Property Manager_NINumber_Label As String
        Get
            'Default to the base label
            Dim desc As String = ""
            'Overwrite with any user labels
            If Not Me.UserGetLabelDsc("Manager_NINumber", desc) Then
                ' The fallback text is the key itself, so the default label reads NINumber.
                desc = Tortenix.ViewModels.EnsembleViewModel.GetTextString("NINumber", "NINumber")
            End If
            Return desc
        End Get
    End Property

    ReadOnly Property Manager_NINumber_Visible As Boolean
        Get
            ' The user setting for Manager_NINumber is consulted before the number is read.
            Select Case Me.UserCodeCheckVisibility("Manager_NINumber")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    'Not overridden by user.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        'Readonly - hide if empty
                        If Me.Manager_NINumber = "" Then
                            ' A Nothing or "" number hides the field in read-only view; edit mode
                            ' keeps it visible.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'else Editing - not hidden (edit mode will hide if necessary)
                        Return True
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Maps to the JobRole column of tblTeacher as a nullable Guid.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblTeacher", "JobRole")>
    Public ReadOnly Property Manager_JobRole() As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns a placeholder Guid before any record access.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing is returned when there is no manager record or no job role.
            Return Manager_TeacherLK?.JobRole
        End Get
    End Property

    ''' <summary>
    ''' A user label for Manager_JobRole takes priority over the resource text.
    ''' </summary>
    ReadOnly Property Manager_JobRole_Label As String
        Get
            'Default to the base label
            Dim desc As String = ""
            'Overwrite with any user labels
            If Not Me.UserGetLabelDsc("Manager_JobRole", desc) Then
                ' The fallback wording "Job Role" is used only when UserGetLabelDsc returns False
                ' and no resource entry replaces it.
                desc = Tortenix.ViewModels.EnsembleViewModel.GetTextString("JobRole", "Job Role")
            End If
            Return desc
        End Get
    End Property


#End Region
#End Region

End Class
