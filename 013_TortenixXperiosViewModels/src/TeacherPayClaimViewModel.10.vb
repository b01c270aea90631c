' Exposes fields of the teacher record reached through TeacherID_TeacherLK as read-only properties
' for a view to bind to. Most fields come as a group: a value property, a _Label property and a
' _Visible property, and the date fields defined here also get a _Formatted property. Values are
' read through the null-conditional operator, so they come back empty when no teacher lookup is
' loaded, and design mode returns fixed sample values instead. Labels, formatting and visibility
' each ask a User... hook of the base class first, then fall back to built-in text, a dd-MMM-yy
' pattern, or a rule that hides empty fields only in View mode. Every property is computed afresh
' on each read and keeps no state of its own.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.Enumerations

Partial Public Class TeacherPayClaimViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Fields"

    ''' <summary>
    ''' Decides whether the DateFinished field of the looked-up teacher is shown; the value property
    ''' it tests is not defined among the members here, but the visibility rule matches the other
    ''' nullable fields.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateFinished_Visible As Boolean
        Get
            ' The user-code hook is asked first, keyed by the property name through NameOf, so an
            ' explicit Hide or Show from it always wins over the built-in View-mode rule below.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TeacherID_DateFinished))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user decision, only View mode hides anything: a blank field in a
                    ' read-only view is dropped, while in every other mode the field stays visible
                    ' so it can be filled in.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' The date is nullable, so Is Nothing is the empty test; a missing
                            ' teacher lookup also yields Nothing here and hides the field.
                            If Me.TeacherID_DateFinished Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when the hook returns a value outside the three cases handled above;
            ' such a field is treated as hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries the source table, the column and a maximum length of 20 for this text
    ''' field; the property itself is read-only and only passes through the teacher lookup value.
    ''' </summary>
    <VSEditor("tblTeacher", "PayReference", MaxLength:=20)>
    Public ReadOnly Property TeacherID_PayReference As String
        Get
            ' In design mode a fixed placeholder string is returned, so a designer shows text
            ' without a loaded teacher record.
            If Bootstrapper.IsDesignMode Then Return "(PayReference Value)"
            ' The null-conditional read gives Nothing instead of throwing when TeacherID_TeacherLK
            ' has not been set.
            Return TeacherID_TeacherLK?.PayReference
        End Get
    End Property
    ''' <summary>
    ''' The caption for the pay reference field; a user-supplied caption replaces the language-table
    ''' entry.
    ''' </summary>
    Public ReadOnly Property TeacherID_PayReference_Label As String
        Get
            Dim _LabelString As String = ""
            ' UserGetLabelDsc fills _LabelString and returns True when it handles this property
            ' name; on False the string is still empty and the fallback below fills it.
            If UserGetLabelDsc(NameOf(Me.TeacherID_PayReference), _LabelString) = False Then
                ' The first argument is the lookup key and the second the default text, so the
                ' label still reads Pay Reference when no translation for the key exists.
                _LabelString = XperiosLanguage.GetLanguageString("PayReference", "Pay Reference")
            End If
            Return _LabelString
        End Get
    End Property
    Public ReadOnly Property TeacherID_PayReference_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TeacherID_PayReference))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' VB's = operator treats Nothing and an empty string alike, so both a
                            ' blank reference and a missing teacher lookup hide the field in View
                            ' mode.
                            If Me.TeacherID_PayReference = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Date fields are nullable so that a teacher with no recorded date reads as Nothing rather
    ''' than a default date.
    ''' </summary>
    <VSEditor("tblTeacher", "DOB")>
    Public ReadOnly Property TeacherID_DOB As Date?
        Get
            ' In design mode a fixed sample date is returned, written as a string and converted to
            ' the nullable Date on return.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return TeacherID_TeacherLK?.DOB
        End Get
    End Property
    ''' <summary>
    ''' Gives the text shown for the date of birth; a user-code formatter wins, otherwise the
    ''' built-in pattern is used.
    ''' </summary>
    Public ReadOnly Property TeacherID_DOB_Formatted As String
        Get
            Dim _FormattedString As String = ""
            ' UserGetFormattedValue fills _FormattedString and returns True when it formats this
            ' property itself.
            If UserGetFormattedValue(NameOf(Me.TeacherID_DOB), _FormattedString) = False Then
                ' The pattern gives a two-digit day, the abbreviated month name and a two-digit
                ' year, with the month name taken from the current UI culture; a Nothing date
                ' leaves the result as an empty string.
                If Me.TeacherID_DOB IsNot Nothing Then _FormattedString = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_DOB)
            End If
            Return _FormattedString
        End Get
    End Property
    Public ReadOnly Property TeacherID_DOB_Label As String
        Get
            Dim _LabelString As String = ""
            If UserGetLabelDsc(NameOf(Me.TeacherID_DOB), _LabelString) = False Then
                ' The key and the default text are the same here, so without a translation the
                ' label is the field name as it stands.
                _LabelString = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return _LabelString
        End Get
    End Property
    Public ReadOnly Property TeacherID_DOB_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TeacherID_DOB))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' An unset date of birth is hidden in View mode, just as an empty text
                            ' field is.
                            If Me.TeacherID_DOB Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean fields have no empty state, which shapes the visibility rule that follows.
    ''' </summary>
    <VSEditor("tblTeacher", "QualifiedTeacher")>
    Public ReadOnly Property TeacherID_QualifiedTeacher As Boolean
        Get
            ' Design mode shows the flag as unticked.
            If Bootstrapper.IsDesignMode Then Return False
            ' The lookup value is read through the null-conditional operator, giving a nullable
            ' result that is narrowed to the non-nullable Boolean this property returns.
            Return TeacherID_TeacherLK?.QualifiedTeacher
        End Get
    End Property
    Public ReadOnly Property TeacherID_QualifiedTeacher_Label As String
        Get
            Dim _LabelString As String = ""
            If UserGetLabelDsc(NameOf(Me.TeacherID_QualifiedTeacher), _LabelString) = False Then
                _LabelString = XperiosLanguage.GetLanguageString("QualifiedTeacher", "Qualified Teacher")
            End If
            Return _LabelString
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the qualified-teacher flag: only the user-code hook can hide it.
    ''' </summary>
    Public ReadOnly Property TeacherID_QualifiedTeacher_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TeacherID_QualifiedTeacher))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only Case Else, so with no user decision the flag is
                    ' shown in every view mode, View included.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Text field limited to 12 characters by its editor attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "DfEENo", MaxLength:=12)>
    Public ReadOnly Property TeacherID_DfEENo As String
        Get
            ' Placeholder text naming the column, shown only in the designer.
            If Bootstrapper.IsDesignMode Then Return "(DfEENo Value)"
            Return TeacherID_TeacherLK?.DfEENo
        End Get
    End Property
    Public ReadOnly Property TeacherID_DfEENo_Label As String
        Get
            Dim _LabelString As String = ""
            If UserGetLabelDsc(NameOf(Me.TeacherID_DfEENo), _LabelString) = False Then
                ' The default caption is split at the case change of the key, which is why it
                ' reads with a space inside the name.
                _LabelString = XperiosLanguage.GetLanguageString("DfEENo", "Df EENo")
            End If
            Return _LabelString
        End Get
    End Property
    Public ReadOnly Property TeacherID_DfEENo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TeacherID_DfEENo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' Same View-mode rule as the other text fields: Nothing or an empty
                            ' string hides the number.
                            If Me.TeacherID_DfEENo = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Text field for the travel base, limited to 30 characters.
    ''' </summary>
    <VSEditor("tblTeacher", "TravelBase", MaxLength:=30)>
    Public ReadOnly Property TeacherID_TravelBase As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TravelBase Value)"
            ' Returns Nothing when no teacher is loaded, which the View-mode check treats as
            ' empty.
            Return TeacherID_TeacherLK?.TravelBase
        End Get
    End Property
    Public ReadOnly Property TeacherID_TravelBase_Label As String
        Get
            Dim _LabelString As String = ""
            If UserGetLabelDsc(NameOf(Me.TeacherID_TravelBase), _LabelString) = False Then
                _LabelString = XperiosLanguage.GetLanguageString("TravelBase", "Travel Base")
            End If
            Return _LabelString
        End Get
    End Property
    Public ReadOnly Property TeacherID_TravelBase_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TeacherID_TravelBase))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' Empty or missing travel base is hidden in View mode; other modes
                            ' always show it so it can be entered.
                            If Me.TeacherID_TravelBase = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The area is held as a nullable Guid, a key to another record rather than display text, so
    ''' the view must resolve it to a name itself.
    ''' </summary>
    <VSEditor("tblTeacher", "Area")>
    Public ReadOnly Property TeacherID_Area As Guid?
        Get
            ' In design mode a fixed GUID parsed from a literal is returned as the placeholder
            ' key.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when the teacher lookup is missing or has no area set.
            Return TeacherID_TeacherLK?.Area
        End Get
    End Property
    Public ReadOnly Property TeacherID_Area_Label As String
        Get
            Dim _LabelString As String = ""
            If UserGetLabelDsc(NameOf(Me.TeacherID_Area), _LabelString) = False Then
                _LabelString = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return _LabelString
        End Get
    End Property
    Public ReadOnly Property TeacherID_Area_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TeacherID_Area))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' A Guid key is hidden in View mode only when it is Nothing; any
                            ' parsed key, the design placeholder included, counts as present.
                            If Me.TeacherID_Area Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Faculty is another nullable Guid key following the same pattern as Area.
    ''' </summary>
    <VSEditor("tblTeacher", "Faculty")>
    Public ReadOnly Property TeacherID_Faculty As Guid?
        Get
            ' Same fixed design-time GUID as the other key fields.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return TeacherID_TeacherLK?.Faculty
        End Get
    End Property
    Public ReadOnly Property TeacherID_Faculty_Label As String
        Get
            Dim _LabelString As String = ""
            If UserGetLabelDsc(NameOf(Me.TeacherID_Faculty), _LabelString) = False Then
                _LabelString = XperiosLanguage.GetLanguageString("Faculty", "Faculty")
            End If
            Return _LabelString
        End Get
    End Property
    Public ReadOnly Property TeacherID_Faculty_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TeacherID_Faculty))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' Hidden in View mode only when no faculty key is set.
                            If Me.TeacherID_Faculty Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Line manager is stored as a nullable Guid key, read from the teacher lookup like the other
    ''' keys.
    ''' </summary>
    <VSEditor("tblTeacher", "LineManager")>
    Public ReadOnly Property TeacherID_LineManager As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when the lookup is not loaded or the key is unset.
            Return TeacherID_TeacherLK?.LineManager
        End Get
    End Property
    Public ReadOnly Property TeacherID_LineManager_Label As String
        Get
            Dim _LabelString As String = ""
            If UserGetLabelDsc(NameOf(Me.TeacherID_LineManager), _LabelString) = False Then
                _LabelString = XperiosLanguage.GetLanguageString("LineManager", "Line Manager")
            End If
            Return _LabelString
        End Get
    End Property
    Public ReadOnly Property TeacherID_LineManager_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TeacherID_LineManager))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' Same nullable-key rule: hidden in View mode only when the key is
                            ' Nothing.
                            If Me.TeacherID_LineManager Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Longer free text, limited to 1000 characters by its editor attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "TeacherQualification", MaxLength:=1000)>
    Public ReadOnly Property TeacherID_TeacherQualification As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TeacherQualification Value)"
            ' Returned unchanged from the teacher lookup; no trimming is applied, so
            ' whitespace-only text counts as present.
            Return TeacherID_TeacherLK?.TeacherQualification
        End Get
    End Property
    Public ReadOnly Property TeacherID_TeacherQualification_Label As String
        Get
            Dim _LabelString As String = ""
            If UserGetLabelDsc(NameOf(Me.TeacherID_TeacherQualification), _LabelString) = False Then
                _LabelString = XperiosLanguage.GetLanguageString("TeacherQualification", "Teacher Qualification")
            End If
            Return _LabelString
        End Get
    End Property
    Public ReadOnly Property TeacherID_TeacherQualification_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TeacherID_TeacherQualification))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' Compared with "" only, so text holding just spaces still shows in
                            ' View mode.
                            If Me.TeacherID_TeacherQualification = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The largest text field in this group, with a limit of 10000 characters.
    ''' </summary>
    <VSEditor("tblTeacher", "BioText", MaxLength:=10000)>
    Public ReadOnly Property TeacherID_BioText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(BioText Value)"
            ' Passed through as stored; no shortening to fit a display is done here.
            Return TeacherID_TeacherLK?.BioText
        End Get
    End Property
    Public ReadOnly Property TeacherID_BioText_Label As String
        Get
            Dim _LabelString As String = ""
            If UserGetLabelDsc(NameOf(Me.TeacherID_BioText), _LabelString) = False Then
                _LabelString = XperiosLanguage.GetLanguageString("BioText", "Bio Text")
            End If
            Return _LabelString
        End Get
    End Property
    Public ReadOnly Property TeacherID_BioText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TeacherID_BioText))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' An empty or missing biography is hidden in View mode.
                            If Me.TeacherID_BioText = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Another Boolean flag; like QualifiedTeacher it has no View-mode hiding.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionModerator")>
    Public ReadOnly Property TeacherID_VisionModerator As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Read through the null-conditional operator and narrowed to Boolean on return, like
            ' the other flags.
            Return TeacherID_TeacherLK?.VisionModerator
        End Get
    End Property
    Public ReadOnly Property TeacherID_VisionModerator_Label As String
        Get
            Dim _LabelString As String = ""
            If UserGetLabelDsc(NameOf(Me.TeacherID_VisionModerator), _LabelString) = False Then
                _LabelString = XperiosLanguage.GetLanguageString("VisionModerator", "Vision Moderator")
            End If
            Return _LabelString
        End Get
    End Property
    Public ReadOnly Property TeacherID_VisionModerator_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TeacherID_VisionModerator))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Case Else exists, so without a user decision the flag is shown in every
                    ' mode.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag built exactly like VisionModerator.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionAdministrator")>
    Public ReadOnly Property TeacherID_VisionAdministrator As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Taken from the same teacher lookup as every other value in this class.
            Return TeacherID_TeacherLK?.VisionAdministrator
        End Get
    End Property
    Public ReadOnly Property TeacherID_VisionAdministrator_Label As String
        Get
            Dim _LabelString As String = ""
            If UserGetLabelDsc(NameOf(Me.TeacherID_VisionAdministrator), _LabelString) = False Then
                _LabelString = XperiosLanguage.GetLanguageString("VisionAdministrator", "Vision Administrator")
            End If
            Return _LabelString
        End Get
    End Property
    Public ReadOnly Property TeacherID_VisionAdministrator_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TeacherID_VisionAdministrator))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user decision this flag is always visible, since a Boolean cannot be
                    ' blank.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable date of the check itself; the submit date and the two form dates that follow use
    ''' the same nullable pattern.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheck")>
    Public ReadOnly Property TeacherID_DBSCheck As Date?
        Get
            ' Same design-time sample date as the other date fields.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return TeacherID_TeacherLK?.DBSCheck
        End Get
    End Property
    ''' <summary>
    ''' Formatted text for the check date, using the same hook-then-pattern order as the date of
    ''' birth.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheck_Formatted As String
        Get
            Dim _FormattedString As String = ""
            If UserGetFormattedValue(NameOf(Me.TeacherID_DBSCheck), _FormattedString) = False Then
                ' An unset date gives an empty string rather than a formatting of a default date.
                If Me.TeacherID_DBSCheck IsNot Nothing Then _FormattedString = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_DBSCheck)
            End If
            Return _FormattedString
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheck_Label As String
        Get
            Dim _LabelString As String = ""
            If UserGetLabelDsc(NameOf(Me.TeacherID_DBSCheck), _LabelString) = False Then
                ' The key and the default text match, so the untranslated caption is the bare key.
                _LabelString = XperiosLanguage.GetLanguageString("DBSCheck", "DBSCheck")
            End If
            Return _LabelString
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheck_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TeacherID_DBSCheck))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' Hidden in View mode when the check date is not recorded.
                            If Me.TeacherID_DBSCheck Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Separate nullable date for the submission, so a submitted but not yet completed check can be
    ''' told apart by one date being set and the other Nothing.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckSubmit")>
    Public ReadOnly Property TeacherID_DBSCheckSubmit As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return TeacherID_TeacherLK?.DBSCheckSubmit
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheckSubmit_Formatted As String
        Get
            Dim _FormattedString As String = ""
            If UserGetFormattedValue(NameOf(Me.TeacherID_DBSCheckSubmit), _FormattedString) = False Then
                ' Same dd-MMM-yy pattern and culture as the other dates, so all dates in this view
                ' read alike unless a user formatter overrides one.
                If Me.TeacherID_DBSCheckSubmit IsNot Nothing Then _FormattedString = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_DBSCheckSubmit)
            End If
            Return _FormattedString
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheckSubmit_Label As String
        Get
            Dim _LabelString As String = ""
            If UserGetLabelDsc(NameOf(Me.TeacherID_DBSCheckSubmit), _LabelString) = False Then
                _LabelString = XperiosLanguage.GetLanguageString("DBSCheckSubmit", "DBSCheck Submit")
            End If
            Return _LabelString
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheckSubmit_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TeacherID_DBSCheckSubmit))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' The submit date is hidden in View mode only while it is Nothing.
                            If Me.TeacherID_DBSCheckSubmit Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reference text limited to 30 characters.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)>
    Public ReadOnly Property TeacherID_DBSCheckRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DBSCheckRef Value)"
            ' Nothing when the lookup is missing, which the visibility check treats as empty.
            Return TeacherID_TeacherLK?.DBSCheckRef
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheckRef_Label As String
        Get
            Dim _LabelString As String = ""
            If UserGetLabelDsc(NameOf(Me.TeacherID_DBSCheckRef), _LabelString) = False Then
                _LabelString = XperiosLanguage.GetLanguageString("DBSCheckRef", "DBSCheck Ref")
            End If
            Return _LabelString
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheckRef_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TeacherID_DBSCheckRef))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' Nothing and an empty string both hide the reference in View mode.
                            If Me.TeacherID_DBSCheckRef = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Date the form was sent out, nullable like the other dates.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormSentToContactDate")>
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return TeacherID_TeacherLK?.DBSFormSentToContactDate
        End Get
    End Property
    ''' <summary>
    ''' Formatting follows the shared date order: user formatter first, then the built-in pattern,
    ''' else empty.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Formatted As String
        Get
            Dim _FormattedString As String = ""
            If UserGetFormattedValue(NameOf(Me.TeacherID_DBSFormSentToContactDate), _FormattedString) = False Then
                If Me.TeacherID_DBSFormSentToContactDate IsNot Nothing Then _FormattedString = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_DBSFormSentToContactDate)
            End If
            Return _FormattedString
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Label As String
        Get
            Dim _LabelString As String = ""
            If UserGetLabelDsc(NameOf(Me.TeacherID_DBSFormSentToContactDate), _LabelString) = False Then
                ' The default caption keeps the upper-case prefix joined to the next word, because
                ' it comes from splitting the key at case changes.
                _LabelString = XperiosLanguage.GetLanguageString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
            End If
            Return _LabelString
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TeacherID_DBSFormSentToContactDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' Hidden in View mode until a sent date is recorded.
                            If Me.TeacherID_DBSFormSentToContactDate Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Date the form came back; paired with the sent date above, each can be set independently.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")>
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return TeacherID_TeacherLK?.DBSFormReturnedFromContactDate
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Formatted As String
        Get
            Dim _FormattedString As String = ""
            If UserGetFormattedValue(NameOf(Me.TeacherID_DBSFormReturnedFromContactDate), _FormattedString) = False Then
                ' A Nothing date is skipped, so the result stays an empty string rather than
                ' throwing in String.Format.
                If Me.TeacherID_DBSFormReturnedFromContactDate IsNot Nothing Then _FormattedString = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_DBSFormReturnedFromContactDate)
            End If
            Return _FormattedString
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Label As String
        Get
            Dim _LabelString As String = ""
            If UserGetLabelDsc(NameOf(Me.TeacherID_DBSFormReturnedFromContactDate), _LabelString) = False Then
                _LabelString = XperiosLanguage.GetLanguageString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
            End If
            Return _LabelString
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TeacherID_DBSFormReturnedFromContactDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' Hidden in View mode until a return date is recorded.
                            If Me.TeacherID_DBSFormReturnedFromContactDate Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Notes text, limited to 255 characters by the editor attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_DBSCheckNotes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DBSCheckNotes Value)"
            ' Passed through from the teacher lookup, Nothing when it is not loaded.
            Return TeacherID_TeacherLK?.DBSCheckNotes
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheckNotes_Label As String
        Get
            Dim _LabelString As String = ""
            If UserGetLabelDsc(NameOf(Me.TeacherID_DBSCheckNotes), _LabelString) = False Then
                ' User-supplied captions still win over this default text.
                _LabelString = XperiosLanguage.GetLanguageString("DBSCheckNotes", "DBSCheck Notes")
            End If
            Return _LabelString
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheckNotes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TeacherID_DBSCheckNotes))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' Blank notes are hidden in View mode; in edit modes the field stays
                            ' so notes can be added.
                            If Me.TeacherID_DBSCheckNotes = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' As in every _Visible property, an unhandled hook result falls through to hidden.
            Return False
        End Get
    End Property

#End Region

End Class
