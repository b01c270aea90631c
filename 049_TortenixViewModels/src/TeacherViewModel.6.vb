' Shows selected columns of the record in LineManager_TeacherLK as read-only properties. Each
' field has a value, a caption, a visibility flag and, for dates, a display string. Every value is
' read from LineManager_TeacherLK through the ?. operator, so it is Nothing (or False for the two
' Boolean flags) when no record is linked; in design mode a fixed placeholder is returned instead.
' Captions and formatted dates first ask the inherited per-user override helpers and otherwise
' fall back to the text table or a fixed date pattern. Visibility is worked out again on every
' read from the per-user setting, ViewMode and the current value, so each read calls the value
' getter again.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class TeacherViewModel
    Inherits RecordCardBaseViewModel(Of Tortenix.Models.TeacherModel)

#Region "Properties"
    ''' <summary>
    ''' Captions are resolved in two steps. UserGetLabelDsc is asked first, keyed by the full
    ''' property name. Only when it returns False is EnsembleViewModel.GetTextString called, with
    ''' the bare column key and the English text given alongside it. Every _Label property below
    ''' follows this pattern.
    ''' </summary>
    Public ReadOnly Property LineManager_SickPayCode_Label As String
        Get
            ' Starts empty, so whatever UserGetLabelDsc leaves in it is returned when that helper
            ' reports success.
            Dim MyLabel As String = ""
            If Not UserGetLabelDsc("LineManager_SickPayCode", MyLabel) Then
                ' The override key above carries the LineManager_ prefix but this lookup uses the
                ' bare column name. A per-user caption for this linked-record field can therefore
                ' differ without changing the shared text entry.
                MyLabel = EnsembleViewModel.GetTextString("SickPayCode", "Sick Pay Code")
            End If
            Return MyLabel
        End Get
    End Property
    ''' <summary>
    ''' Every _Visible property below follows this pattern. Hide and Show decide the result
    ''' outright. ShowIfNotBlank hides the field only in Output view mode, and only when its value
    ''' is empty. Any other setting hides it.
    ''' </summary>
    Public ReadOnly Property LineManager_SickPayCode_Visible As Boolean
        Get
            ' UserCodeCheckVisibility is called on every read, keyed by the property's own name;
            ' nothing here caches the answer.
            Select Case UserCodeCheckVisibility("LineManager_SickPayCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    ' Outside Output mode, a ShowIfNotBlank field stays visible even when empty;
                    ' the blank test applies only when ViewMode is Output.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Output Then
                        ' The VB = operator treats a Nothing string as equal to "". A Nothing
                        ' value therefore hides the field just as a stored empty string does.
                        If Me.LineManager_SickPayCode = "" Then
                            Return False
                        End If
                    End If
                    Return True
                ' Any setting other than the three handled above lands here and hides the field,
                ' so an unrecognised value never shows it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute records table tblTeacher, column ExpensesCode and a maximum length of 10
    ''' characters for this field.
    ''' </summary>
    <VSEditor("tblTeacher", "ExpensesCode", MaxLength:=10)>
    Public ReadOnly Property LineManager_ExpensesCode As String
        Get
            ' The design-mode test runs first, so this getter never reads LineManager_TeacherLK at
            ' design time and returns visible placeholder text instead.
            If Bootstrapper.isDesignMode Then
                Return "(ExpensesCode Value)"
            End If
            ' The ?. operator gives Nothing when LineManager_TeacherLK is Nothing, so callers must
            ' handle a Nothing string as well as an empty one.
            Return Me.LineManager_TeacherLK?.ExpensesCode
        End Get
    End Property
    Public ReadOnly Property LineManager_ExpensesCode_Label As String
        Get
            Dim MyLabel As String = ""
            If Not UserGetLabelDsc("LineManager_ExpensesCode", MyLabel) Then
                MyLabel = EnsembleViewModel.GetTextString("ExpensesCode", "Expenses Code")
            End If
            Return MyLabel
        End Get
    End Property
    Public ReadOnly Property LineManager_ExpensesCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_ExpensesCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Output Then
                        ' Trace: in Output mode with no linked record, LineManager_ExpensesCode
                        ' returns Nothing. Nothing = "" is True in VB, so the result is False and
                        ' the field is hidden. In any other view mode the same setting returns
                        ' True.
                        If Me.LineManager_ExpensesCode = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This is a nullable Guid field, and the attribute gives no MaxLength.
    ''' </summary>
    <VSEditor("tblTeacher", "Area")>
    Public ReadOnly Property LineManager_Area As Guid?
        Get
            ' The parsed constant makes HasValue True at design time, so if a ShowIfNotBlank check
            ' runs then, it treats the field as filled.
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Returns a Guid? with no value when no record is linked. That is the state the
            ' HasValue test in LineManager_Area_Visible treats as blank.
            Return Me.LineManager_TeacherLK?.Area
        End Get
    End Property
    Public ReadOnly Property LineManager_Area_Label As String
        Get
            Dim MyLabel As String = ""
            If Not UserGetLabelDsc("LineManager_Area", MyLabel) Then
                MyLabel = EnsembleViewModel.GetTextString("Area", "Area")
            End If
            Return MyLabel
        End Get
    End Property
    Public ReadOnly Property LineManager_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Output Then
                        ' For Guid? fields, blankness is tested with HasValue rather than a string
                        ' comparison. A nullable without a value hides the field in Output mode,
                        ' and any stored Guid keeps it shown.
                        If Not Me.LineManager_Area.HasValue Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same Guid? pattern as Area, bound to the Faculty column of tblTeacher.
    ''' </summary>
    <VSEditor("tblTeacher", "Faculty")>
    Public ReadOnly Property LineManager_Faculty As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing when LineManager_TeacherLK is Nothing. Otherwise it returns whatever the
            ' linked record holds in Faculty, which may itself have no value.
            Return Me.LineManager_TeacherLK?.Faculty
        End Get
    End Property
    Public ReadOnly Property LineManager_Faculty_Label As String
        Get
            Dim MyLabel As String = ""
            If Not UserGetLabelDsc("LineManager_Faculty", MyLabel) Then
                MyLabel = EnsembleViewModel.GetTextString("Faculty", "Faculty")
            End If
            Return MyLabel
        End Get
    End Property
    Public ReadOnly Property LineManager_Faculty_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_Faculty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Output Then
                        ' Trace: in Output mode, a linked record whose Faculty has no value and no
                        ' linked record at all both reach this line with HasValue False, so both
                        ' hide the field.
                        If Not Me.LineManager_Faculty.HasValue Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same Guid? pattern, bound to the TeacherContract column.
    ''' </summary>
    <VSEditor("tblTeacher", "TeacherContract")>
    Public ReadOnly Property LineManager_TeacherContract As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Reads the TeacherContract of the linked record; the ?. stops at Nothing instead of
            ' throwing.
            Return Me.LineManager_TeacherLK?.TeacherContract
        End Get
    End Property
    Public ReadOnly Property LineManager_TeacherContract_Label As String
        Get
            Dim MyLabel As String = ""
            If Not UserGetLabelDsc("LineManager_TeacherContract", MyLabel) Then
                MyLabel = EnsembleViewModel.GetTextString("TeacherContract", "Teacher Contract")
            End If
            Return MyLabel
        End Get
    End Property
    Public ReadOnly Property LineManager_TeacherContract_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_TeacherContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Output Then
                        ' In Output mode, a missing contract value hides the field only under
                        ' ShowIfNotBlank; with Show it stays visible and empty.
                        If Not Me.LineManager_TeacherContract.HasValue Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This reads the LineManager column of the record in LineManager_TeacherLK, one level deep.
    ''' The getter does not go on to load a further record from that Guid.
    ''' </summary>
    <VSEditor("tblTeacher", "LineManager")>
    Public ReadOnly Property LineManager_LineManager As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing when no record is linked, otherwise the linked record's own LineManager
            ' value.
            Return Me.LineManager_TeacherLK?.LineManager
        End Get
    End Property
    Public ReadOnly Property LineManager_LineManager_Label As String
        Get
            Dim MyLabel As String = ""
            If Not UserGetLabelDsc("LineManager_LineManager", MyLabel) Then
                MyLabel = EnsembleViewModel.GetTextString("LineManager", "Line Manager")
            End If
            Return MyLabel
        End Get
    End Property
    Public ReadOnly Property LineManager_LineManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_LineManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Output Then
                        ' Same HasValue blank test as the other Guid? fields; a value of Nothing
                        ' hides the field only in Output mode.
                        If Not Me.LineManager_LineManager.HasValue Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The property type is Boolean, but the source expression uses ?. and can be Nothing when no
    ''' record is attached; that reads as False.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionModerator")>
    Public ReadOnly Property LineManager_VisionModerator As Boolean
        Get
            ' At design time the flag reads False, the same value shown when no record is linked,
            ' so the two states look alike in a designer.
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            Return If(Me.LineManager_TeacherLK?.VisionModerator, False)
        End Get
    End Property
    Public ReadOnly Property LineManager_VisionModerator_Label As String
        Get
            Dim MyLabel As String = ""
            If Not UserGetLabelDsc("LineManager_VisionModerator", MyLabel) Then
                ' Falls back to the text entry keyed VisionModerator, with the spaced English
                ' caption passed alongside it.
                MyLabel = EnsembleViewModel.GetTextString("VisionModerator", "Vision Moderator")
            End If
            Return MyLabel
        End Get
    End Property
    Public ReadOnly Property LineManager_VisionModerator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_VisionModerator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Output Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Second Boolean flag, bound to the VisionAdministrator column of tblTeacher.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionAdministrator")>
    Public ReadOnly Property LineManager_VisionAdministrator As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            ' If(x, False) turns the Nothing from ?. into False, so this property always yields a
            ' plain Boolean.
            Return If(Me.LineManager_TeacherLK?.VisionAdministrator, False)
        End Get
    End Property
    Public ReadOnly Property LineManager_VisionAdministrator_Label As String
        Get
            Dim MyLabel As String = ""
            If Not UserGetLabelDsc("LineManager_VisionAdministrator", MyLabel) Then
                MyLabel = EnsembleViewModel.GetTextString("VisionAdministrator", "Vision Administrator")
            End If
            Return MyLabel
        End Get
    End Property
    Public ReadOnly Property LineManager_VisionAdministrator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_VisionAdministrator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Output Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable date field bound to the DBSCheck column; the companion _Formatted property supplies
    ''' its display text.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheck")>
    Public ReadOnly Property LineManager_DBSCheck As Date?
        Get
            If Bootstrapper.isDesignMode Then
                ' CDate parses this literal using the current culture's date rules to build the
                ' design-time placeholder.
                Return CDate("01-Jan-2000")
            End If
            Return Me.LineManager_TeacherLK?.DBSCheck
        End Get
    End Property
    ''' <summary>
    ''' A per-user formatted value from UserGetFormattedValue wins. Otherwise a present date is
    ''' rendered with the dd-MMM-yy pattern: two-digit day, abbreviated month name, two-digit year.
    ''' A missing date yields an empty string.
    ''' </summary>
    Public ReadOnly Property LineManager_DBSCheck_Formatted As String
        Get
            ' This empty default is returned when no override applies and the date has no value.
            Dim MyValue As String = ""
            If Not UserGetFormattedValue("LineManager_DBSCheck", MyValue) Then
                If Me.LineManager_DBSCheck.HasValue Then
                    ' The month abbreviation comes from CurrentUICulture rather than
                    ' CurrentCulture, so it follows the interface language. The nullable is passed
                    ' straight to String.Format. HasValue was checked just above, so its
                    ' underlying date is what gets formatted.
                    MyValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.LineManager_DBSCheck)
                End If
            End If
            Return MyValue
        End Get
    End Property
    Public ReadOnly Property LineManager_DBSCheck_Label As String
        Get
            Dim MyLabel As String = ""
            If Not UserGetLabelDsc("LineManager_DBSCheck", MyLabel) Then
                MyLabel = EnsembleViewModel.GetTextString("DBSCheck", "DBSCheck")
            End If
            Return MyLabel
        End Get
    End Property
    Public ReadOnly Property LineManager_DBSCheck_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_DBSCheck")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Output Then
                        ' For date fields, blank means the nullable has no value; any stored date
                        ' keeps the field visible.
                        If Not Me.LineManager_DBSCheck.HasValue Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same nullable-date pattern as DBSCheck, bound to DBSCheckSubmit.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckSubmit")>
    Public ReadOnly Property LineManager_DBSCheckSubmit As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return Me.LineManager_TeacherLK?.DBSCheckSubmit
        End Get
    End Property
    ''' <summary>
    ''' Same override-then-pattern logic as LineManager_DBSCheck_Formatted, applied to the submit
    ''' date.
    ''' </summary>
    Public ReadOnly Property LineManager_DBSCheckSubmit_Formatted As String
        Get
            Dim MyValue As String = ""
            If Not UserGetFormattedValue("LineManager_DBSCheckSubmit", MyValue) Then
                ' Without this HasValue guard, String.Format would receive an empty nullable; the
                ' guard leaves MyValue empty instead.
                If Me.LineManager_DBSCheckSubmit.HasValue Then
                    MyValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.LineManager_DBSCheckSubmit)
                End If
            End If
            Return MyValue
        End Get
    End Property
    Public ReadOnly Property LineManager_DBSCheckSubmit_Label As String
        Get
            Dim MyLabel As String = ""
            If Not UserGetLabelDsc("LineManager_DBSCheckSubmit", MyLabel) Then
                MyLabel = EnsembleViewModel.GetTextString("DBSCheckSubmit", "DBSCheck Submit")
            End If
            Return MyLabel
        End Get
    End Property
    Public ReadOnly Property LineManager_DBSCheckSubmit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_DBSCheckSubmit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Output Then
                        If Not Me.LineManager_DBSCheckSubmit.HasValue Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute records a maximum length of 30 characters for the DBSCheckRef column.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)>
    Public ReadOnly Property LineManager_DBSCheckRef As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DBSCheckRef Value)"
            End If
            ' Nothing when no record is linked, so the blank test in
            ' LineManager_DBSCheckRef_Visible hides the field in Output mode.
            Return Me.LineManager_TeacherLK?.DBSCheckRef
        End Get
    End Property
    Public ReadOnly Property LineManager_DBSCheckRef_Label As String
        Get
            Dim MyLabel As String = ""
            If Not UserGetLabelDsc("LineManager_DBSCheckRef", MyLabel) Then
                MyLabel = EnsembleViewModel.GetTextString("DBSCheckRef", "DBSCheck Ref")
            End If
            Return MyLabel
        End Get
    End Property
    Public ReadOnly Property LineManager_DBSCheckRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_DBSCheckRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Output Then
                        ' Only Nothing or a zero-length string counts as blank. A reference made
                        ' only of spaces is not equal to "", so it keeps the field visible.
                        If Me.LineManager_DBSCheckRef = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable date bound to DBSFormSentToContactDate, with a formatted companion below.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormSentToContactDate")>
    Public ReadOnly Property LineManager_DBSFormSentToContactDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return Me.LineManager_TeacherLK?.DBSFormSentToContactDate
        End Get
    End Property
    ''' <summary>
    ''' Same formatting path as the other date fields: per-user override first, then dd-MMM-yy in
    ''' the UI culture, else empty.
    ''' </summary>
    Public ReadOnly Property LineManager_DBSFormSentToContactDate_Formatted As String
        Get
            Dim MyValue As String = ""
            If Not UserGetFormattedValue("LineManager_DBSFormSentToContactDate", MyValue) Then
                If Me.LineManager_DBSFormSentToContactDate.HasValue Then
                    MyValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.LineManager_DBSFormSentToContactDate)
                End If
            End If
            Return MyValue
        End Get
    End Property
    Public ReadOnly Property LineManager_DBSFormSentToContactDate_Label As String
        Get
            Dim MyLabel As String = ""
            If Not UserGetLabelDsc("LineManager_DBSFormSentToContactDate", MyLabel) Then
                MyLabel = EnsembleViewModel.GetTextString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
            End If
            Return MyLabel
        End Get
    End Property
    Public ReadOnly Property LineManager_DBSFormSentToContactDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_DBSFormSentToContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Output Then
                        ' A missing sent date hides this field in Output mode under
                        ' ShowIfNotBlank, independently of the returned date below.
                        If Not Me.LineManager_DBSFormSentToContactDate.HasValue Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable date bound to DBSFormReturnedFromContactDate; it has no link to the sent date
    ''' above.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")>
    Public ReadOnly Property LineManager_DBSFormReturnedFromContactDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return Me.LineManager_TeacherLK?.DBSFormReturnedFromContactDate
        End Get
    End Property
    Public ReadOnly Property LineManager_DBSFormReturnedFromContactDate_Formatted As String
        Get
            Dim MyValue As String = ""
            If Not UserGetFormattedValue("LineManager_DBSFormReturnedFromContactDate", MyValue) Then
                If Me.LineManager_DBSFormReturnedFromContactDate.HasValue Then
                    ' The date is formatted only after HasValue is confirmed, so a missing
                    ' returned date gives an empty display string, not a formatting of Nothing.
                    MyValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.LineManager_DBSFormReturnedFromContactDate)
                End If
            End If
            Return MyValue
        End Get
    End Property
    Public ReadOnly Property LineManager_DBSFormReturnedFromContactDate_Label As String
        Get
            Dim MyLabel As String = ""
            If Not UserGetLabelDsc("LineManager_DBSFormReturnedFromContactDate", MyLabel) Then
                MyLabel = EnsembleViewModel.GetTextString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
            End If
            Return MyLabel
        End Get
    End Property
    Public ReadOnly Property LineManager_DBSFormReturnedFromContactDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_DBSFormReturnedFromContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Output Then
                        If Not Me.LineManager_DBSFormReturnedFromContactDate.HasValue Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute allows up to 255 characters, the longest limit among the text fields here.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)>
    Public ReadOnly Property LineManager_DBSCheckNotes As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DBSCheckNotes Value)"
            End If
            ' Returns the notes text unchanged; nothing here trims or shortens it to the
            ' 255-character limit.
            Return Me.LineManager_TeacherLK?.DBSCheckNotes
        End Get
    End Property
    Public ReadOnly Property LineManager_DBSCheckNotes_Label As String
        Get
            Dim MyLabel As String = ""
            If Not UserGetLabelDsc("LineManager_DBSCheckNotes", MyLabel) Then
                MyLabel = EnsembleViewModel.GetTextString("DBSCheckNotes", "DBSCheck Notes")
            End If
            Return MyLabel
        End Get
    End Property
    Public ReadOnly Property LineManager_DBSCheckNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_DBSCheckNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Output Then
                        ' The same VB equality rule applies: Nothing and an empty string both
                        ' count as blank, so empty notes are hidden in Output mode.
                        If Me.LineManager_DBSCheckNotes = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable date bound to BOPAExpires, with a formatted companion below.
    ''' </summary>
    <VSEditor("tblTeacher", "BOPAExpires")>
    Public ReadOnly Property LineManager_BOPAExpires As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return Me.LineManager_TeacherLK?.BOPAExpires
        End Get
    End Property
    Public ReadOnly Property LineManager_BOPAExpires_Formatted As String
        Get
            Dim MyValue As String = ""
            If Not UserGetFormattedValue("LineManager_BOPAExpires", MyValue) Then
                If Me.LineManager_BOPAExpires.HasValue Then
                    ' The UI culture decides the month abbreviation, so the same expiry date can
                    ' display differently for users with different interface languages.
                    MyValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.LineManager_BOPAExpires)
                End If
            End If
            Return MyValue
        End Get
    End Property
    Public ReadOnly Property LineManager_BOPAExpires_Label As String
        Get
            Dim MyLabel As String = ""
            If Not UserGetLabelDsc("LineManager_BOPAExpires", MyLabel) Then
                MyLabel = EnsembleViewModel.GetTextString("BOPAExpires", "BOPAExpires")
            End If
            Return MyLabel
        End Get
    End Property
    Public ReadOnly Property LineManager_BOPAExpires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_BOPAExpires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Output Then
                        If Not Me.LineManager_BOPAExpires.HasValue Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Guid? field bound to BOPALocalAuthority; it is blank only when it has no value.
    ''' </summary>
    <VSEditor("tblTeacher", "BOPALocalAuthority")>
    Public ReadOnly Property LineManager_BOPALocalAuthority As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing when no record is linked, which the HasValue test below treats as blank.
            Return Me.LineManager_TeacherLK?.BOPALocalAuthority
        End Get
    End Property
    Public ReadOnly Property LineManager_BOPALocalAuthority_Label As String
        Get
            Dim MyLabel As String = ""
            If Not UserGetLabelDsc("LineManager_BOPALocalAuthority", MyLabel) Then
                MyLabel = EnsembleViewModel.GetTextString("BOPALocalAuthority", "BOPALocal Authority")
            End If
            Return MyLabel
        End Get
    End Property
    Public ReadOnly Property LineManager_BOPALocalAuthority_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_BOPALocalAuthority")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Output Then
                        If Not Me.LineManager_BOPALocalAuthority.HasValue Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Text field bound to the NINumber column, with a maximum length of 20 characters.
    ''' </summary>
    <VSEditor("tblTeacher", "NINumber", MaxLength:=20)>
    Public ReadOnly Property LineManager_NINumber As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(NINumber Value)"
            End If
            Return Me.LineManager_TeacherLK?.NINumber
        End Get
    End Property
    Public ReadOnly Property LineManager_NINumber_Label As String
        Get
            Dim MyLabel As String = ""
            If Not UserGetLabelDsc("LineManager_NINumber", MyLabel) Then
                MyLabel = EnsembleViewModel.GetTextString("NINumber", "NINumber")
            End If
            Return MyLabel
        End Get
    End Property
    Public ReadOnly Property LineManager_NINumber_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_NINumber")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Output Then
                        ' Nothing or an empty number hides the field in Output mode under
                        ' ShowIfNotBlank; any other text shows it.
                        If Me.LineManager_NINumber = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Guid? field bound to the JobRole column of tblTeacher.
    ''' </summary>
    <VSEditor("tblTeacher", "JobRole")>
    Public ReadOnly Property LineManager_JobRole As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.LineManager_TeacherLK?.JobRole
        End Get
    End Property
    Public ReadOnly Property LineManager_JobRole_Label As String
        Get
            Dim MyLabel As String = ""
            If Not UserGetLabelDsc("LineManager_JobRole", MyLabel) Then
                MyLabel = EnsembleViewModel.GetTextString("JobRole", "Job Role")
            End If
            Return MyLabel
        End Get
    End Property
    Public ReadOnly Property LineManager_JobRole_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_JobRole")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Output Then
                        ' A job role with no value hides the field only in Output mode and only
                        ' under ShowIfNotBlank.
                        If Not Me.LineManager_JobRole.HasValue Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Unlike every other field here, the attribute names tblContact. The value is still read from
    ''' the same LineManager_TeacherLK object, whose model exposes Title alongside the teacher
    ''' columns.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property LineManager_Title As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Title Value)"
            End If
            ' Nothing when no record is linked; the VB = comparison in LineManager_Title_Visible
            ' then treats it as blank.
            Return Me.LineManager_TeacherLK?.Title
        End Get
    End Property
    Public ReadOnly Property LineManager_Title_Label As String
        Get
            Dim MyLabel As String = ""
            If Not UserGetLabelDsc("LineManager_Title", MyLabel) Then
                MyLabel = EnsembleViewModel.GetTextString("Title", "Title")
            End If
            Return MyLabel
        End Get
    End Property
    Public ReadOnly Property LineManager_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Output Then
                        ' Same string blank test as the other text fields; a title made only of
                        ' spaces is not equal to "" and stays visible.
                        If Me.LineManager_Title = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

End Class
