' Exposes the primary teacher's record on an event as read-only, display-ready properties, one
' group per teacher column. Each value getter reads the object returned by
' PrimaryTeacherID_TeacherLK and pulls one field from it. Each _Label getter lets the
' UserGetLabelDsc hook supply the caption first and otherwise asks XperiosLanguage for a localized
' one. Each _Visible getter lets UserCodeCheckVisibility decide first and otherwise falls back to
' the current ViewMode. Date columns add a _Formatted getter that gives the UserGetFormattedValue
' hook first refusal before formatting with the UI culture. The _Visible and _Formatted getters
' call the value getters again, so every evaluation re-reads the lookup model and nothing is
' cached.
Imports System.ComponentModel
Imports System.Linq.Expressions
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class EventViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel

#Region "Properties"

    #Region "Primary ID Properties"

    ''' <summary>
    ''' Caption for the teacher's finished date. The label getters in this region all share this
    ''' shape, and only the field key and the fallback text change.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_DateFinished_Label() As String
        Get
            ' Starts as an empty string, so if the hook reports success without writing anything,
            ' the caption shows as blank rather than Nothing.
            Dim ReturnValue As String = ""

            ' The user hook is tried first and returns True when it has supplied the caption. In
            ' that case ReturnValue is returned as it stands, and the language lookup is skipped.
            If Not UserGetLabelDsc("PrimaryTeacherID_DateFinished", ReturnValue) Then
                ' Passes the resource key together with a default English caption. That pair is
                ' the only way the caption is found when no user override exists.
                ReturnValue = XperiosLanguage.GetLanguageString("DateFinished", "Date Finished")
            End If

            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Same three-way decision as the other _Visible getters. An explicit Show or Hide from user
    ''' code wins. Otherwise the view mode decides.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_DateFinished_Visible() As Boolean
        Get
            ' The field key passed here must match the key used by the label and value hooks, or
            ' overrides for this field will not line up.
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_DateFinished")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified is the only outcome that defers to the view mode. Every other
                ' decision comes straight from user code.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Simple
                            ' In Simple mode, a field with no value is hidden so that empty rows
                            ' do not appear. In other modes the field shows even when it is blank.
                            If Me.PrimaryTeacherID_DateFinished Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                ' Any CheckVisibilityEnum value other than the three handled above hides the
                ' field, so a newly added enum member defaults to hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries the source table and column name, plus a MaxLength of 20, for whatever
    ''' reads VSEditor metadata.
    ''' </summary>
    <VSEditor("tblTeacher", "PayReference", MaxLength:=20)>
    Public ReadOnly Property PrimaryTeacherID_PayReference As String
        Get
            ' In design mode this returns a fixed literal and never touches the lookup model, so
            ' the getter works with no data loaded.
            If Bootstrapper.IsDesignMode Then Return "(PayReference Value)"

            ' The lookup property is read once into a local. This means the null check and the
            ' field read both act on the same object, and the lookup is evaluated only once per
            ' call.
            Dim LookupModel = PrimaryTeacherID_TeacherLK
            If LookupModel Is Nothing Then
                ' With no teacher linked, this yields Nothing. The Simple-mode visibility check
                ' then treats that the same as an empty string.
                Return Nothing
            End If

            Return LookupModel.PayReference
        End Get
    End Property

    ''' <summary>
    ''' Caption for the pay reference. The key is "PayReference" and the fallback is "Pay
    ''' Reference".
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_PayReference_Label() As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("PrimaryTeacherID_PayReference", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("PayReference", "Pay Reference")
            End If

            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' String-valued fields test emptiness with = "" instead of Is Nothing.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_PayReference_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_PayReference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Simple
                            ' In Visual Basic, comparing Nothing with "" gives True. So both a
                            ' missing teacher and a blank pay reference hide the field in Simple
                            ' mode.
                            If Me.PrimaryTeacherID_PayReference = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Date of birth, exposed as Nullable(Of Date) so that a missing teacher or a missing date can
    ''' both be represented as Nothing.
    ''' </summary>
    <VSEditor("tblTeacher", "DOB")>
    Public ReadOnly Property PrimaryTeacherID_DOB As Nullable(Of Date)
        Get
            ' The design-mode literal is converted with CDate and is returned without consulting
            ' the lookup model.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            Dim LookupModel = PrimaryTeacherID_TeacherLK
            If LookupModel Is Nothing Then
                Return Nothing
            End If

            Return LookupModel.DOB
        End Get
    End Property

    ''' <summary>
    ''' Display text for the date of birth. It is empty when there is no date and no user formatting
    ''' override.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_DOB_Formatted() As String
        Get
            Dim ReturnValue As String = ""

            ' The user formatting hook can replace the text entirely. When it returns True, the
            ' built-in date format below is not applied.
            If Not UserGetFormattedValue("PrimaryTeacherID_DOB", ReturnValue) Then
                ' A Nothing date leaves ReturnValue as "". The String.Format call is reached only
                ' with a value present.
                If Me.PrimaryTeacherID_DOB IsNot Nothing Then
                    ' Formats with the UI culture's month names as a two-digit day, an abbreviated
                    ' month and a two-digit year; a day of 7 prints as 07. Changing the culture
                    ' changes only the month text.
                    ReturnValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PrimaryTeacherID_DOB)
                End If
            End If

            ' The caller receives either the hook's text, the formatted date, or an empty string,
            ' never Nothing.
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_DOB_Label() As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("PrimaryTeacherID_DOB", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If

            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the date of birth follows the shared pattern, using a Nothing check because
    ''' the value is nullable.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_DOB_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Simple
                            ' A missing teacher and a missing birth date look the same here, since
                            ' both reach this check as Nothing.
                            If Me.PrimaryTeacherID_DOB Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag read from the teacher record. Unlike the date and Guid fields, its type cannot
    ''' hold a missing state.
    ''' </summary>
    <VSEditor("tblTeacher", "QualifiedTeacher")>
    Public ReadOnly Property PrimaryTeacherID_QualifiedTeacher As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Dim LookupModel = PrimaryTeacherID_TeacherLK
            If LookupModel Is Nothing Then
                ' Returning Nothing from a Boolean getter yields False in Visual Basic, so a
                ' missing teacher reads the same as an unqualified one.
                Return Nothing
            End If

            Return LookupModel.QualifiedTeacher
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_QualifiedTeacher_Label() As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("PrimaryTeacherID_QualifiedTeacher", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("QualifiedTeacher", "Qualified Teacher")
            End If

            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the qualified-teacher flag. It has no emptiness test because a Boolean is
    ''' never blank.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_QualifiedTeacher_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_QualifiedTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The ViewMode Select has only Case Else, so when user code leaves this field
                    ' Notspecified it is shown in every mode, Simple included.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Staff number column, with a MaxLength of 12 recorded on the attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "DfEENo", MaxLength:=12)>
    Public ReadOnly Property PrimaryTeacherID_DfEENo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DfEENo Value)"

            Dim LookupModel = PrimaryTeacherID_TeacherLK
            If LookupModel Is Nothing Then
                ' A missing teacher gives Nothing here. Callers comparing with "" see it as empty.
                Return Nothing
            End If

            Return LookupModel.DfEENo
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_DfEENo_Label() As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("PrimaryTeacherID_DfEENo", ReturnValue) Then
                ' The fallback caption "Df EENo" is derived mechanically from the key by spacing
                ' capitals, so a better caption has to come from the language resources or the
                ' user hook.
                ReturnValue = XperiosLanguage.GetLanguageString("DfEENo", "Df EENo")
            End If

            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_DfEENo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_DfEENo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Simple
                            ' Simple mode hides the number when it is Nothing or "". Any non-empty
                            ' text, even whitespace, keeps it visible.
                            If Me.PrimaryTeacherID_DfEENo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Travel base text from the teacher record, limited to 30 characters per its attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "TravelBase", MaxLength:=30)>
    Public ReadOnly Property PrimaryTeacherID_TravelBase As String
        Get
            ' The design-mode text is a fixed literal and bypasses the lookup model.
            If Bootstrapper.IsDesignMode Then Return "(TravelBase Value)"

            Dim LookupModel = PrimaryTeacherID_TeacherLK
            If LookupModel Is Nothing Then
                Return Nothing
            End If

            Return LookupModel.TravelBase
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_TravelBase_Label() As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("PrimaryTeacherID_TravelBase", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("TravelBase", "Travel Base")
            End If

            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_TravelBase_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_TravelBase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Simple
                            ' The same Nothing-or-empty rule as the other string fields decides
                            ' Simple-mode visibility.
                            If Me.PrimaryTeacherID_TravelBase = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Area is held as a nullable Guid, so the view model exposes an identifier and not a display
    ''' name.
    ''' </summary>
    <VSEditor("tblTeacher", "Area")>
    Public ReadOnly Property PrimaryTeacherID_Area As Nullable(Of Guid)
        Get
            ' Design mode returns a fixed parsed Guid and does not read the lookup model.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim LookupModel = PrimaryTeacherID_TeacherLK
            If LookupModel Is Nothing Then
                ' For Nullable(Of Guid), Nothing means no value, which the visibility getter tests
                ' with Is Nothing.
                Return Nothing
            End If

            Return LookupModel.Area
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_Area_Label() As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("PrimaryTeacherID_Area", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("Area", "Area")
            End If

            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_Area_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Simple
                            ' Simple mode hides the area only when no identifier is present. A
                            ' present identifier is shown whatever its value.
                            If Me.PrimaryTeacherID_Area Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Faculty, also a nullable Guid, follows the same lookup and null handling as Area.
    ''' </summary>
    <VSEditor("tblTeacher", "Faculty")>
    Public ReadOnly Property PrimaryTeacherID_Faculty As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim LookupModel = PrimaryTeacherID_TeacherLK
            If LookupModel Is Nothing Then
                Return Nothing
            End If

            Return LookupModel.Faculty
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_Faculty_Label() As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("PrimaryTeacherID_Faculty", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("Faculty", "Faculty")
            End If

            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_Faculty_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_Faculty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Simple
                            ' The Nothing test covers both a missing teacher and a teacher with no
                            ' faculty set.
                            If Me.PrimaryTeacherID_Faculty Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The line manager is exposed as a nullable Guid identifier taken from the teacher record.
    ''' </summary>
    <VSEditor("tblTeacher", "LineManager")>
    Public ReadOnly Property PrimaryTeacherID_LineManager As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim LookupModel = PrimaryTeacherID_TeacherLK
            If LookupModel Is Nothing Then
                Return Nothing
            End If

            Return LookupModel.LineManager
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_LineManager_Label() As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("PrimaryTeacherID_LineManager", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("LineManager", "Line Manager")
            End If

            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_LineManager_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_LineManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Simple
                            ' As with the other Guid fields, Simple mode hides this only when the
                            ' identifier is absent.
                            If Me.PrimaryTeacherID_LineManager Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Qualification text, with a MaxLength of 1000 on the attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "TeacherQualification", MaxLength:=1000)>
    Public ReadOnly Property PrimaryTeacherID_TeacherQualification As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TeacherQualification Value)"

            Dim LookupModel = PrimaryTeacherID_TeacherLK
            If LookupModel Is Nothing Then
                Return Nothing
            End If

            Return LookupModel.TeacherQualification
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_TeacherQualification_Label() As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("PrimaryTeacherID_TeacherQualification", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("TeacherQualification", "Teacher Qualification")
            End If

            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_TeacherQualification_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_TeacherQualification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Simple
                            ' Nothing and "" both hide the qualification in Simple mode.
                            If Me.PrimaryTeacherID_TeacherQualification = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Biography text, with the largest MaxLength in this region at 10000.
    ''' </summary>
    <VSEditor("tblTeacher", "BioText", MaxLength:=10000)>
    Public ReadOnly Property PrimaryTeacherID_BioText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(BioText Value)"

            Dim LookupModel = PrimaryTeacherID_TeacherLK
            If LookupModel Is Nothing Then
                Return Nothing
            End If

            ' The whole text is returned as stored. Any trimming or truncation for display is left
            ' to the consumer.
            Return LookupModel.BioText
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_BioText_Label() As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("PrimaryTeacherID_BioText", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("BioText", "Bio Text")
            End If

            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_BioText_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_BioText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Simple
                            ' Simple mode shows the biography only when it has at least one
                            ' character.
                            If Me.PrimaryTeacherID_BioText = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from the teacher record. A missing teacher reads as False, as with the other
    ''' Boolean fields.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionModerator")>
    Public ReadOnly Property PrimaryTeacherID_VisionModerator As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Dim LookupModel = PrimaryTeacherID_TeacherLK
            If LookupModel Is Nothing Then
                ' Nothing converts to False for a Boolean return type, so callers cannot tell an
                ' absent teacher from a cleared flag.
                Return Nothing
            End If

            Return LookupModel.VisionModerator
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_VisionModerator_Label() As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("PrimaryTeacherID_VisionModerator", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("VisionModerator", "Vision Moderator")
            End If

            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_VisionModerator_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_VisionModerator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With only Case Else, a Notspecified result always shows this flag. Only user
                    ' code can hide it.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second Boolean role flag, with the same design-mode and missing-teacher behaviour as the
    ''' moderator flag.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionAdministrator")>
    Public ReadOnly Property PrimaryTeacherID_VisionAdministrator As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Dim LookupModel = PrimaryTeacherID_TeacherLK
            If LookupModel Is Nothing Then
                Return Nothing
            End If

            Return LookupModel.VisionAdministrator
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_VisionAdministrator_Label() As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("PrimaryTeacherID_VisionAdministrator", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("VisionAdministrator", "Vision Administrator")
            End If

            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_VisionAdministrator_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_VisionAdministrator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Again the fallback shows the field in every view mode, because a Boolean has
                    ' no empty state to test.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Check date taken from the teacher record as Nullable(Of Date).
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheck")>
    Public ReadOnly Property PrimaryTeacherID_DBSCheck As Nullable(Of Date)
        Get
            ' The design-mode literal is parsed with CDate and is not read from the lookup model.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            Dim LookupModel = PrimaryTeacherID_TeacherLK
            If LookupModel Is Nothing Then
                Return Nothing
            End If

            Return LookupModel.DBSCheck
        End Get
    End Property

    ''' <summary>
    ''' Display text for the check date. It uses the same hook-then-format order as the date of
    ''' birth.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_DBSCheck_Formatted() As String
        Get
            Dim ReturnValue As String = ""

            ' Only when the hook declines does the built-in format apply, and only if a date
            ' exists.
            If Not UserGetFormattedValue("PrimaryTeacherID_DBSCheck", ReturnValue) Then
                If Me.PrimaryTeacherID_DBSCheck IsNot Nothing Then
                    ' Output follows the dd-MMM-yy pattern under the current UI culture, so a day
                    ' of 3 becomes 03 and the year keeps only its last two digits.
                    ReturnValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PrimaryTeacherID_DBSCheck)
                End If
            End If

            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_DBSCheck_Label() As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("PrimaryTeacherID_DBSCheck", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("DBSCheck", "DBSCheck")
            End If

            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the check date. Simple mode hides it when no date is recorded or no teacher
    ''' is linked.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_DBSCheck_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_DBSCheck")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Simple
                            If Me.PrimaryTeacherID_DBSCheck Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Submission date for the check, read from the teacher record as a nullable date.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckSubmit")>
    Public ReadOnly Property PrimaryTeacherID_DBSCheckSubmit As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            Dim LookupModel = PrimaryTeacherID_TeacherLK
            If LookupModel Is Nothing Then
                Return Nothing
            End If

            Return LookupModel.DBSCheckSubmit
        End Get
    End Property

    ''' <summary>
    ''' Formatted submission date. It is "" when there is no date and the user hook does not supply
    ''' text.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_DBSCheckSubmit_Formatted() As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetFormattedValue("PrimaryTeacherID_DBSCheckSubmit", ReturnValue) Then
                If Me.PrimaryTeacherID_DBSCheckSubmit IsNot Nothing Then
                    ReturnValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PrimaryTeacherID_DBSCheckSubmit)
                End If
            End If

            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_DBSCheckSubmit_Label() As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("PrimaryTeacherID_DBSCheckSubmit", ReturnValue) Then
                ' Key "DBSCheckSubmit" with fallback caption "DBSCheck Submit". The caption comes
                ' from the resources or the hook when either has one.
                ReturnValue = XperiosLanguage.GetLanguageString("DBSCheckSubmit", "DBSCheck Submit")
            End If

            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_DBSCheckSubmit_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_DBSCheckSubmit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Simple
                            ' The Nothing check hides the submission date in Simple mode when it
                            ' is absent.
                            If Me.PrimaryTeacherID_DBSCheckSubmit Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reference text for the check, with a MaxLength of 30 on the attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)>
    Public ReadOnly Property PrimaryTeacherID_DBSCheckRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DBSCheckRef Value)"

            Dim LookupModel = PrimaryTeacherID_TeacherLK
            If LookupModel Is Nothing Then
                ' No linked teacher returns Nothing, which the = "" visibility test treats as
                ' empty.
                Return Nothing
            End If

            Return LookupModel.DBSCheckRef
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_DBSCheckRef_Label() As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("PrimaryTeacherID_DBSCheckRef", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("DBSCheckRef", "DBSCheck Ref")
            End If

            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_DBSCheckRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_DBSCheckRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Simple
                            ' Both Nothing and an empty reference hide the field in Simple mode.
                            If Me.PrimaryTeacherID_DBSCheckRef = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Date the form was sent to the contact, as a nullable date from the teacher record.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormSentToContactDate")>
    Public ReadOnly Property PrimaryTeacherID_DBSFormSentToContactDate As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            Dim LookupModel = PrimaryTeacherID_TeacherLK
            If LookupModel Is Nothing Then
                Return Nothing
            End If

            Return LookupModel.DBSFormSentToContactDate
        End Get
    End Property

    ''' <summary>
    ''' Formatted sent date. It goes through the user hook first, then the dd-MMM-yy pattern under
    ''' the UI culture.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_DBSFormSentToContactDate_Formatted() As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetFormattedValue("PrimaryTeacherID_DBSFormSentToContactDate", ReturnValue) Then
                If Me.PrimaryTeacherID_DBSFormSentToContactDate IsNot Nothing Then
                    ' The value getter is called again here, so the lookup model is read a second
                    ' time after the null check above.
                    ReturnValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PrimaryTeacherID_DBSFormSentToContactDate)
                End If
            End If

            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_DBSFormSentToContactDate_Label() As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("PrimaryTeacherID_DBSFormSentToContactDate", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
            End If

            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_DBSFormSentToContactDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_DBSFormSentToContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Simple
                            ' Simple mode hides the sent date while it is Nothing.
                            If Me.PrimaryTeacherID_DBSFormSentToContactDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Date the form came back from the contact, as a nullable date.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")>
    Public ReadOnly Property PrimaryTeacherID_DBSFormReturnedFromContactDate As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            Dim LookupModel = PrimaryTeacherID_TeacherLK
            If LookupModel Is Nothing Then
                Return Nothing
            End If

            Return LookupModel.DBSFormReturnedFromContactDate
        End Get
    End Property

    ''' <summary>
    ''' Formatted returned date, built the same way as the other date fields.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_DBSFormReturnedFromContactDate_Formatted() As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetFormattedValue("PrimaryTeacherID_DBSFormReturnedFromContactDate", ReturnValue) Then
                If Me.PrimaryTeacherID_DBSFormReturnedFromContactDate IsNot Nothing Then
                    ' Formatting is skipped when the date is Nothing, leaving the empty string.
                    ReturnValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PrimaryTeacherID_DBSFormReturnedFromContactDate)
                End If
            End If

            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_DBSFormReturnedFromContactDate_Label() As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("PrimaryTeacherID_DBSFormReturnedFromContactDate", ReturnValue) Then
                ' The fallback caption is the key split at capitals. Only the resources or the
                ' hook can give a different wording.
                ReturnValue = XperiosLanguage.GetLanguageString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
            End If

            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the returned date follows the shared order: user-code decision first, then
    ''' the view mode.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_DBSFormReturnedFromContactDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_DBSFormReturnedFromContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Simple
                            ' In Simple mode a missing returned date hides the field. Every other
                            ' view mode shows it.
                            If Me.PrimaryTeacherID_DBSFormReturnedFromContactDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    #End Region

#End Region

End Class
