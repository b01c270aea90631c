' Exposes read-only fields of the teacher record linked through TeacherID_TeacherLK to the tuition
' applicant view, for its departmental and recruitment-check sections. Most fields come as a group
' of properties: a value, a label, a visibility flag and, for dates, a formatted string. The value
' properties read through TeacherID_TeacherLK and return a fixed placeholder while
' Bootstrapper.isDesignMode is set. The label, visibility and formatting properties each ask a
' user hook first (UserGetLabelDsc, UserCodeCheckVisibility, UserGetFormattedValue) and fall back
' to built-in behaviour only when the hook gives no answer. The Detail-mode visibility rules call
' the matching value property, so a field is shown or hidden according to the teacher record as it
' is loaded at that moment.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.DataProxy

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "LKTeacherViewModel Partition"

    ''' <summary>
    ''' Label text for the QualifiedTeacher field, which has no value property in this group.
    ''' UserGetLabelDsc is asked first and may fill LabelString. If it returns False, the text comes
    ''' from EnsembleViewModel.GetTextString with the key "QualifiedTeacher" and the given default.
    ''' </summary>
    Public ReadOnly Property TeacherID_QualifiedTeacher_Label As String
        Get
            ' Starts empty, so the getter returns "" if the hook reports success without writing a
            ' value.
            Dim LabelString As String = ""
            ' Any True result from the hook wins, including an empty string. The shared text
            ' lookup runs only when the hook declines.
            If Not UserGetLabelDsc("TeacherID_QualifiedTeacher", LabelString) Then LabelString = EnsembleViewModel.GetTextString("QualifiedTeacher", "Qualified Teacher")
            Return LabelString
        End Get
    End Property

    ''' <summary>
    ''' Visibility flag for the QualifiedTeacher field, decided first by UserCodeCheckVisibility for
    ''' the key "TeacherID_QualifiedTeacher".
    ''' </summary>
    Public ReadOnly Property TeacherID_QualifiedTeacher_Visible As Boolean
        Get
            ' An explicit No or Yes from the hook overrides all built-in rules. Only Default falls
            ' through to the view-mode rule.
            Select Case Me.UserCodeCheckVisibility("TeacherID_QualifiedTeacher")
                Case CheckVisibilityEnum.No : Return False
                Case CheckVisibilityEnum.Yes : Return True
                ' There is no value here to test, so under Default the field is visible in Detail
                ' mode and in every other mode as well.
                Case CheckVisibilityEnum.Default : Return If(Me.ViewMode = ViewModeEnum.Detail, True, True)
                ' Any result other than the three named members hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

#Region "Departmental Details"

    ''' <summary>
    ''' The attribute pairs this property with the DfEENo column of tblTeacher and a MaxLength of
    ''' 12. The property has no setter, so the attribute only describes the field and does not let
    ''' this class write it.
    ''' </summary>
    <VSEditor("tblTeacher", "DfEENo", MaxLength:=12)>
    Public ReadOnly Property TeacherID_DfEENo As String
        Get
            ' In design mode a fixed placeholder text is returned, so a designer shows the field
            ' without a loaded teacher.
            If Bootstrapper.isDesignMode Then
                Return "(DfEENo Value)"
            Else
                ' The ?. operator returns Nothing when no teacher record is linked, so callers
                ' must accept Nothing as well as "".
                Return Me.TeacherID_TeacherLK?.DfEENo
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_DfEENo_Label As String
        Get
            Dim LabelString As String = ""
            ' If the hook declines, GetTextString is looked up with the key "DfEENo" and the
            ' default "Df EENo".
            If Not UserGetLabelDsc("TeacherID_DfEENo", LabelString) Then LabelString = EnsembleViewModel.GetTextString("DfEENo", "Df EENo")
            Return LabelString
        End Get
    End Property

    Public ReadOnly Property TeacherID_DfEENo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_DfEENo")
                Case CheckVisibilityEnum.No : Return False
                Case CheckVisibilityEnum.Yes : Return True
                ' Under Default, Detail mode shows the field only when it has a value. Other modes
                ' always show it. In VB, comparing Nothing with "" gives equal, so a missing
                ' teacher record hides the field in Detail mode just as an empty string does. For
                ' example, DfEENo Nothing in Detail mode gives False, while in any non-Detail mode
                ' the result is True.
                Case CheckVisibilityEnum.Default : Return If(Me.ViewMode = ViewModeEnum.Detail, TeacherID_DfEENo <> "", True)
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as DfEENo, bound to the TravelBase column with MaxLength 30.
    ''' </summary>
    <VSEditor("tblTeacher", "TravelBase", MaxLength:=30)>
    Public ReadOnly Property TeacherID_TravelBase As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(TravelBase Value)"
            Else
                ' Returns Nothing when TeacherID_TeacherLK is Nothing.
                Return Me.TeacherID_TeacherLK?.TravelBase
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_TravelBase_Label As String
        Get
            Dim LabelString As String = ""
            ' The fallback key is "TravelBase" and the default text is "Travel Base".
            If Not UserGetLabelDsc("TeacherID_TravelBase", LabelString) Then LabelString = EnsembleViewModel.GetTextString("TravelBase", "Travel Base")
            Return LabelString
        End Get
    End Property

    Public ReadOnly Property TeacherID_TravelBase_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_TravelBase")
                Case CheckVisibilityEnum.No : Return False
                Case CheckVisibilityEnum.Yes : Return True
                ' In Detail mode this is shown only for a non-empty TravelBase. A Nothing value
                ' counts as empty under VB string comparison.
                Case CheckVisibilityEnum.Default : Return If(Me.ViewMode = ViewModeEnum.Detail, TeacherID_TravelBase <> "", True)
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to the StdPayCode column with MaxLength 10. The three pay codes and ExpensesCode below
    ''' all share this length.
    ''' </summary>
    <VSEditor("tblTeacher", "StdPayCode", MaxLength:=10)>
    Public ReadOnly Property TeacherID_StdPayCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(StdPayCode Value)"
            Else
                ' Reads StdPayCode from the linked teacher, or returns Nothing when none is
                ' loaded.
                Return Me.TeacherID_TeacherLK?.StdPayCode
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_StdPayCode_Label As String
        Get
            Dim LabelString As String = ""
            ' The fallback text is "Std Pay Code", used only when UserGetLabelDsc returns False.
            If Not UserGetLabelDsc("TeacherID_StdPayCode", LabelString) Then LabelString = EnsembleViewModel.GetTextString("StdPayCode", "Std Pay Code")
            Return LabelString
        End Get
    End Property

    Public ReadOnly Property TeacherID_StdPayCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_StdPayCode")
                Case CheckVisibilityEnum.No : Return False
                Case CheckVisibilityEnum.Yes : Return True
                ' Under Default this is hidden in Detail mode when the code is Nothing or "", and
                ' shown in every other mode.
                Case CheckVisibilityEnum.Default : Return If(Me.ViewMode = ViewModeEnum.Detail, TeacherID_StdPayCode <> "", True)
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to the BackPayCode column with MaxLength 10.
    ''' </summary>
    <VSEditor("tblTeacher", "BackPayCode", MaxLength:=10)>
    Public ReadOnly Property TeacherID_BackPayCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(BackPayCode Value)"
            Else
                ' Returns Nothing when no teacher record is linked.
                Return Me.TeacherID_TeacherLK?.BackPayCode
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_BackPayCode_Label As String
        Get
            Dim LabelString As String = ""
            ' The fallback key is "BackPayCode" and the default text is "Back Pay Code".
            If Not UserGetLabelDsc("TeacherID_BackPayCode", LabelString) Then LabelString = EnsembleViewModel.GetTextString("BackPayCode", "Back Pay Code")
            Return LabelString
        End Get
    End Property

    Public ReadOnly Property TeacherID_BackPayCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_BackPayCode")
                Case CheckVisibilityEnum.No : Return False
                Case CheckVisibilityEnum.Yes : Return True
                ' This follows the same Detail-mode emptiness test as the other code fields.
                Case CheckVisibilityEnum.Default : Return If(Me.ViewMode = ViewModeEnum.Detail, TeacherID_BackPayCode <> "", True)
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to the SickPayCode column with MaxLength 10.
    ''' </summary>
    <VSEditor("tblTeacher", "SickPayCode", MaxLength:=10)>
    Public ReadOnly Property TeacherID_SickPayCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(SickPayCode Value)"
            Else
                ' Returns Nothing when TeacherID_TeacherLK is Nothing.
                Return Me.TeacherID_TeacherLK?.SickPayCode
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_SickPayCode_Label As String
        Get
            Dim LabelString As String = ""
            ' The fallback key is "SickPayCode" and the default text is "Sick Pay Code".
            If Not UserGetLabelDsc("TeacherID_SickPayCode", LabelString) Then LabelString = EnsembleViewModel.GetTextString("SickPayCode", "Sick Pay Code")
            Return LabelString
        End Get
    End Property

    Public ReadOnly Property TeacherID_SickPayCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_SickPayCode")
                Case CheckVisibilityEnum.No : Return False
                Case CheckVisibilityEnum.Yes : Return True
                ' In Detail mode this is shown only when SickPayCode holds text.
                Case CheckVisibilityEnum.Default : Return If(Me.ViewMode = ViewModeEnum.Detail, TeacherID_SickPayCode <> "", True)
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to the ExpensesCode column with MaxLength 10.
    ''' </summary>
    <VSEditor("tblTeacher", "ExpensesCode", MaxLength:=10)>
    Public ReadOnly Property TeacherID_ExpensesCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ExpensesCode Value)"
            Else
                ' Returns Nothing when no teacher record is linked.
                Return Me.TeacherID_TeacherLK?.ExpensesCode
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_ExpensesCode_Label As String
        Get
            Dim LabelString As String = ""
            ' The fallback key is "ExpensesCode" and the default text is "Expenses Code".
            If Not UserGetLabelDsc("TeacherID_ExpensesCode", LabelString) Then LabelString = EnsembleViewModel.GetTextString("ExpensesCode", "Expenses Code")
            Return LabelString
        End Get
    End Property

    Public ReadOnly Property TeacherID_ExpensesCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_ExpensesCode")
                Case CheckVisibilityEnum.No : Return False
                Case CheckVisibilityEnum.Yes : Return True
                ' In Detail mode an empty or missing ExpensesCode hides the field. In other modes
                ' it stays visible.
                Case CheckVisibilityEnum.Default : Return If(Me.ViewMode = ViewModeEnum.Detail, TeacherID_ExpensesCode <> "", True)
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The value is a nullable Guid key held on the teacher record. The attribute gives no
    ''' MaxLength here because the value is not text.
    ''' </summary>
    <VSEditor("tblTeacher", "Area")>
    Public ReadOnly Property TeacherID_Area As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode returns a fixed parsed Guid instead of reading the record.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Gives Nothing, not a default Guid, when no teacher record is linked.
                Return Me.TeacherID_TeacherLK?.Area
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_Area_Label As String
        Get
            Dim LabelString As String = ""
            ' Both the fallback key and the default text are "Area".
            If Not UserGetLabelDsc("TeacherID_Area", LabelString) Then LabelString = EnsembleViewModel.GetTextString("Area", "Area")
            Return LabelString
        End Get
    End Property

    Public ReadOnly Property TeacherID_Area_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_Area")
                Case CheckVisibilityEnum.No : Return False
                Case CheckVisibilityEnum.Yes : Return True
                ' Guid fields test IsNot Nothing rather than comparing with "", so in Detail mode
                ' only a missing key hides them.
                Case CheckVisibilityEnum.Default : Return If(Me.ViewMode = ViewModeEnum.Detail, TeacherID_Area IsNot Nothing, True)
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Another nullable Guid key, read from the Faculty column.
    ''' </summary>
    <VSEditor("tblTeacher", "Faculty")>
    Public ReadOnly Property TeacherID_Faculty As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Returns Nothing when TeacherID_TeacherLK is Nothing.
                Return Me.TeacherID_TeacherLK?.Faculty
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_Faculty_Label As String
        Get
            Dim LabelString As String = ""
            ' Both the fallback key and the default text are "Faculty".
            If Not UserGetLabelDsc("TeacherID_Faculty", LabelString) Then LabelString = EnsembleViewModel.GetTextString("Faculty", "Faculty")
            Return LabelString
        End Get
    End Property

    Public ReadOnly Property TeacherID_Faculty_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_Faculty")
                Case CheckVisibilityEnum.No : Return False
                Case CheckVisibilityEnum.Yes : Return True
                ' In Detail mode a Nothing Faculty hides the field.
                Case CheckVisibilityEnum.Default : Return If(Me.ViewMode = ViewModeEnum.Detail, TeacherID_Faculty IsNot Nothing, True)
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid key from the TeacherContract column.
    ''' </summary>
    <VSEditor("tblTeacher", "TeacherContract")>
    Public ReadOnly Property TeacherID_TeacherContract As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Returns Nothing when no teacher record is linked.
                Return Me.TeacherID_TeacherLK?.TeacherContract
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_TeacherContract_Label As String
        Get
            Dim LabelString As String = ""
            ' The fallback key is "TeacherContract" and the default text is "Teacher Contract".
            If Not UserGetLabelDsc("TeacherID_TeacherContract", LabelString) Then LabelString = EnsembleViewModel.GetTextString("TeacherContract", "Teacher Contract")
            Return LabelString
        End Get
    End Property

    Public ReadOnly Property TeacherID_TeacherContract_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_TeacherContract")
                Case CheckVisibilityEnum.No : Return False
                Case CheckVisibilityEnum.Yes : Return True
                ' In Detail mode this is shown only when a contract key is present.
                Case CheckVisibilityEnum.Default : Return If(Me.ViewMode = ViewModeEnum.Detail, TeacherID_TeacherContract IsNot Nothing, True)
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid key from the LineManager column.
    ''' </summary>
    <VSEditor("tblTeacher", "LineManager")>
    Public ReadOnly Property TeacherID_LineManager As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Returns Nothing when no teacher record is linked.
                Return Me.TeacherID_TeacherLK?.LineManager
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_LineManager_Label As String
        Get
            Dim LabelString As String = ""
            ' The fallback key is "LineManager" and the default text is "Line Manager".
            If Not UserGetLabelDsc("TeacherID_LineManager", LabelString) Then LabelString = EnsembleViewModel.GetTextString("LineManager", "Line Manager")
            Return LabelString
        End Get
    End Property

    Public ReadOnly Property TeacherID_LineManager_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_LineManager")
                Case CheckVisibilityEnum.No : Return False
                Case CheckVisibilityEnum.Yes : Return True
                ' In Detail mode a Nothing LineManager hides the field. Every other mode shows it.
                Case CheckVisibilityEnum.Default : Return If(Me.ViewMode = ViewModeEnum.Detail, TeacherID_LineManager IsNot Nothing, True)
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Boolean, so the view always gets True or False even without a teacher record.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionModerator")>
    Public ReadOnly Property TeacherID_VisionModerator As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                ' The design-mode placeholder is False.
                Return False
            Else
                ' If() folds the Nothing from ?. into False, so a missing teacher reads as False
                ' and not as an error.
                Return If(Me.TeacherID_TeacherLK?.VisionModerator, False)
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_VisionModerator_Label As String
        Get
            Dim LabelString As String = ""
            ' The fallback key is "VisionModerator" and the default text is "Vision Moderator".
            If Not UserGetLabelDsc("TeacherID_VisionModerator", LabelString) Then LabelString = EnsembleViewModel.GetTextString("VisionModerator", "Vision Moderator")
            Return LabelString
        End Get
    End Property

    Public ReadOnly Property TeacherID_VisionModerator_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_VisionModerator")
                Case CheckVisibilityEnum.No : Return False
                Case CheckVisibilityEnum.Yes : Return True
                ' A Boolean always has a value, so Default shows this field in every view mode,
                ' and False is displayed rather than hidden.
                Case CheckVisibilityEnum.Default : Return If(Me.ViewMode = ViewModeEnum.Detail, True, True)
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Boolean flag read the same way as VisionModerator.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionAdministrator")>
    Public ReadOnly Property TeacherID_VisionAdministrator As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' Gives False when no teacher record is linked.
                Return If(Me.TeacherID_TeacherLK?.VisionAdministrator, False)
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_VisionAdministrator_Label As String
        Get
            Dim LabelString As String = ""
            ' The fallback key is "VisionAdministrator" and the default text is "Vision
            ' Administrator".
            If Not UserGetLabelDsc("TeacherID_VisionAdministrator", LabelString) Then LabelString = EnsembleViewModel.GetTextString("VisionAdministrator", "Vision Administrator")
            Return LabelString
        End Get
    End Property

    Public ReadOnly Property TeacherID_VisionAdministrator_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_VisionAdministrator")
                Case CheckVisibilityEnum.No : Return False
                Case CheckVisibilityEnum.Yes : Return True
                ' Under Default this is visible in every view mode, like the other Boolean flag.
                Case CheckVisibilityEnum.Default : Return If(Me.ViewMode = ViewModeEnum.Detail, True, True)
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Safer Recruitement"

    ''' <summary>
    ''' A nullable date from the DBSCheck column. A Nothing value means no date is held, or no
    ''' teacher record is linked.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheck")>
    Public ReadOnly Property TeacherID_DBSCheck As Date?
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode returns a fixed sample date so the date editor and the formatted
                ' text have something to show.
                Return CDate("01-Jan-2000")
            Else
                Return Me.TeacherID_TeacherLK?.DBSCheck
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for DBSCheck. UserGetFormattedValue is asked first. Only if it returns False is
    ''' the date formatted here.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheck_Formatted() As String
        Get
            Dim Result As String = ""
            ' A hook result is used as given, even an empty one, and the built-in format is then
            ' skipped.
            If Not UserGetFormattedValue("TeacherID_DBSCheck", Result) Then
                If Me.TeacherID_DBSCheck IsNot Nothing Then
                    ' The built-in format is "dd-MMM-yy" in the current UI culture. For example,
                    ' under an English culture 1 January 2000 becomes "01-Jan-00". The month
                    ' abbreviation follows the UI culture, not the data.
                    Result = CType(Me.TeacherID_DBSCheck, Date).ToString("dd-MMM-yy", System.Threading.Thread.CurrentThread.CurrentUICulture)
                End If
            End If
            ' The result is "" when the hook declines and the date is Nothing.
            Return Result
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheck_Label As String
        Get
            Dim LabelString As String = ""
            ' The fallback key and the default text are both "DBSCheck".
            If Not UserGetLabelDsc("TeacherID_DBSCheck", LabelString) Then LabelString = EnsembleViewModel.GetTextString("DBSCheck", "DBSCheck")
            Return LabelString
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheck_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_DBSCheck")
                Case CheckVisibilityEnum.No : Return False
                Case CheckVisibilityEnum.Yes : Return True
                ' In Detail mode the field shows only when a date is present. This test uses the
                ' raw value, so it does not depend on what the formatter returns.
                Case CheckVisibilityEnum.Default : Return If(Me.ViewMode = ViewModeEnum.Detail, TeacherID_DBSCheck IsNot Nothing, True)
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The second date in the check section, from the DBSCheckSubmit column.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckSubmit")>
    Public ReadOnly Property TeacherID_DBSCheckSubmit As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return Me.TeacherID_TeacherLK?.DBSCheckSubmit
            End If
        End Get
    End Property
    ''' <summary>
    ''' This works like TeacherID_DBSCheck_Formatted, but under the hook key
    ''' "TeacherID_DBSCheckSubmit".
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckSubmit_Formatted() As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("TeacherID_DBSCheckSubmit", Result) Then
                If Me.TeacherID_DBSCheckSubmit IsNot Nothing Then
                    ' The value is unwrapped to Date only after the Nothing test above, then
                    ' formatted as "dd-MMM-yy" in the UI culture.
                    Result = CType(Me.TeacherID_DBSCheckSubmit, Date).ToString("dd-MMM-yy", System.Threading.Thread.CurrentThread.CurrentUICulture)
                End If
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheckSubmit_Label As String
        Get
            Dim LabelString As String = ""
            ' The fallback key is "DBSCheckSubmit" and the default text is "DBSCheck Submit".
            If Not UserGetLabelDsc("TeacherID_DBSCheckSubmit", LabelString) Then LabelString = EnsembleViewModel.GetTextString("DBSCheckSubmit", "DBSCheck Submit")
            Return LabelString
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckSubmit_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_DBSCheckSubmit")
                Case CheckVisibilityEnum.No : Return False
                Case CheckVisibilityEnum.Yes : Return True
                ' In Detail mode a missing submit date hides the field.
                Case CheckVisibilityEnum.Default : Return If(Me.ViewMode = ViewModeEnum.Detail, TeacherID_DBSCheckSubmit IsNot Nothing, True)
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A text reference from the DBSCheckRef column, with MaxLength 30.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)>
    Public ReadOnly Property TeacherID_DBSCheckRef As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DBSCheckRef Value)"
            Else
                ' Returns Nothing when no teacher record is linked.
                Return Me.TeacherID_TeacherLK?.DBSCheckRef
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheckRef_Label As String
        Get
            Dim LabelString As String = ""
            If Not UserGetLabelDsc("TeacherID_DBSCheckRef", LabelString) Then LabelString = EnsembleViewModel.GetTextString("DBSCheckRef", "DBSCheck Ref")
            Return LabelString
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckRef_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_DBSCheckRef")
                Case CheckVisibilityEnum.No : Return False
                Case CheckVisibilityEnum.Yes : Return True
                ' This uses the string emptiness test, so a Nothing reference hides the field in
                ' Detail mode.
                Case CheckVisibilityEnum.Default : Return If(Me.ViewMode = ViewModeEnum.Detail, TeacherID_DBSCheckRef <> "", True)
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable date from the DBSFormSentToContactDate column.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormSentToContactDate")>
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return Me.TeacherID_TeacherLK?.DBSFormSentToContactDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' The formatting hook is asked first, then the date falls back to "dd-MMM-yy" in the UI
    ''' culture. A Nothing date gives "".
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Formatted() As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("TeacherID_DBSFormSentToContactDate", Result) Then
                If Me.TeacherID_DBSFormSentToContactDate IsNot Nothing Then
                    ' The cast is reached only for a non-Nothing value, so it cannot fail on an
                    ' empty date.
                    Result = CType(Me.TeacherID_DBSFormSentToContactDate, Date).ToString("dd-MMM-yy", System.Threading.Thread.CurrentThread.CurrentUICulture)
                End If
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Label As String
        Get
            Dim LabelString As String = ""
            If Not UserGetLabelDsc("TeacherID_DBSFormSentToContactDate", LabelString) Then LabelString = EnsembleViewModel.GetTextString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
            Return LabelString
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_DBSFormSentToContactDate")
                Case CheckVisibilityEnum.No : Return False
                Case CheckVisibilityEnum.Yes : Return True
                ' In Detail mode this is shown only when the sent date is set.
                Case CheckVisibilityEnum.Default : Return If(Me.ViewMode = ViewModeEnum.Detail, TeacherID_DBSFormSentToContactDate IsNot Nothing, True)
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable date from the DBSFormReturnedFromContactDate column.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")>
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return Me.TeacherID_TeacherLK?.DBSFormReturnedFromContactDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' This is the same two-step formatting as the other dates, under the hook key
    ''' "TeacherID_DBSFormReturnedFromContactDate".
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Formatted() As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("TeacherID_DBSFormReturnedFromContactDate", Result) Then
                If Me.TeacherID_DBSFormReturnedFromContactDate IsNot Nothing Then
                    ' This follows the same culture-dependent "dd-MMM-yy" output as the other
                    ' check dates.
                    Result = CType(Me.TeacherID_DBSFormReturnedFromContactDate, Date).ToString("dd-MMM-yy", System.Threading.Thread.CurrentThread.CurrentUICulture)
                End If
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Label As String
        Get
            Dim LabelString As String = ""
            If Not UserGetLabelDsc("TeacherID_DBSFormReturnedFromContactDate", LabelString) Then LabelString = EnsembleViewModel.GetTextString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
            Return LabelString
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_DBSFormReturnedFromContactDate")
                Case CheckVisibilityEnum.No : Return False
                Case CheckVisibilityEnum.Yes : Return True
                ' In Detail mode a missing returned date hides the field.
                Case CheckVisibilityEnum.Default : Return If(Me.ViewMode = ViewModeEnum.Detail, TeacherID_DBSFormReturnedFromContactDate IsNot Nothing, True)
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text notes from the DBSCheckNotes column, with the largest MaxLength in this section,
    ''' 255.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_DBSCheckNotes As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DBSCheckNotes Value)"
            Else
                ' Returns Nothing when TeacherID_TeacherLK is Nothing.
                Return Me.TeacherID_TeacherLK?.DBSCheckNotes
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheckNotes_Label As String
        Get
            Dim LabelString As String = ""
            ' The fallback key is "DBSCheckNotes" and the default text is "DBSCheck Notes".
            If Not UserGetLabelDsc("TeacherID_DBSCheckNotes", LabelString) Then LabelString = EnsembleViewModel.GetTextString("DBSCheckNotes", "DBSCheck Notes")
            Return LabelString
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckNotes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_DBSCheckNotes")
                Case CheckVisibilityEnum.No : Return False
                Case CheckVisibilityEnum.Yes : Return True
                ' Under Default, empty or missing notes are hidden in Detail mode and shown in
                ' every other mode.
                Case CheckVisibilityEnum.Default : Return If(Me.ViewMode = ViewModeEnum.Detail, TeacherID_DBSCheckNotes <> "", True)
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#End Region

End Class
