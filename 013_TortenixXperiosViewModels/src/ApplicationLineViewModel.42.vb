' Exposes read-only fields of the applicant record reached through
' TransferedFrom_TuitionApplicantLK as view-model properties, so the view can bind to them on this
' application line. Most fields come as a group: the value, a _Label with its caption text, a
' _Visible flag, and for dates and the remission value a _Formatted string. Each group first asks
' a user-code hook (UserCodeCheckVisibility, UserGetLabelDsc or UserGetFormattedValue) keyed by
' the property name, and uses its own built-in rule only when that hook gives no answer. In design
' mode the value getters return fixed values and never read the lookup, so the dependent
' properties still work without loaded data.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModel



#Region "Properties"

    ''' Returns true if the [ProgressedTo] field should be displayed
    Public ReadOnly Property TransferedFrom_ProgressedTo_Visible() As Boolean
        Get
            ' The user-code hook is consulted first and wins outright with Hide or Show; the
            ' data-driven rule below applies only when it answers Default.
            Select Case UserCodeCheckVisibility("TransferedFrom_ProgressedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' In FullView an empty field is hidden to keep the view compact, while every
                    ' other view mode shows the field even when it has no value. For example,
                    ' FullView with no ProgressedTo value returns False, but the same record in
                    ' another mode returns True.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.FullView Then
                        If (TransferedFrom_ProgressedTo Is Nothing) Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when the hook returns a value outside Hide, Show and Default, so any
            ' such value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the field: ProgressedFrom
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ProgressedFrom")>
    Public ReadOnly Property TransferedFrom_ProgressedFrom() As Guid?
        Get
            ' Design mode returns a fixed Guid so the view can render without
            ' TransferedFrom_TuitionApplicantLK being loaded.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' The null-conditional access yields Nothing instead of throwing when no applicant
            ' record is linked, and the _Visible property relies on that Nothing.
            Return TransferedFrom_TuitionApplicantLK?.ProgressedFrom
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ProgressedFrom_Label() As String
        Get
            Dim result As String = ""
            ' The hook is keyed by the full property name, TransferedFrom_ProgressedFrom; when it
            ' returns True, result is returned as the hook leaves it.
            If UserGetLabelDsc("TransferedFrom_ProgressedFrom", result) = False Then
                ' The language lookup uses the bare column name as its key, so the same
                ' translation is shared with other views of this column; the second argument is
                ' the English fallback text.
                result = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            End If

            Return result
        End Get
    End Property

    ''' Returns true if the [ProgressedFrom] field should be displayed
    Public ReadOnly Property TransferedFrom_ProgressedFrom_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ProgressedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.FullView Then
                        ' A missing lookup record and a record with no ProgressedFrom both reach
                        ' this check as Nothing, so both hide the field in FullView.
                        If (TransferedFrom_ProgressedFrom Is Nothing) Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the field: ProgressedNotification
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ProgressedNotification")>
    Public ReadOnly Property TransferedFrom_ProgressedNotification() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' VB converts this string literal to a Date when it is returned as Date?, so the
                ' designer sees a real date that _Formatted can render.
                Return "01-Jan-2000"
            End If

            ' Returns Nothing when TransferedFrom_TuitionApplicantLK is Nothing or when the record
            ' holds no notification date.
            Return TransferedFrom_TuitionApplicantLK?.ProgressedNotification
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ProgressedNotification_Formatted() As String
        Get
            Dim result As String = ""
            ' The hook runs before the Nothing check, so user code can still supply text for a
            ' missing date.
            If UserGetFormattedValue("TransferedFrom_ProgressedNotification", result) = False Then
                ' Without this early return, String.Format would receive Nothing and the
                ' culture-specific path below would be pointless; an empty string keeps the bound
                ' control blank.
                If Me.TransferedFrom_ProgressedNotification Is Nothing Then Return ""
                ' Uses the UI culture for month names. For example, 7 March 2021 under an English
                ' UI culture becomes "07-Mar-21", with a two-digit year.
                result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_ProgressedNotification)
            End If

            Return result
        End Get
    End Property

    ''' Returns the friendly name of the [ProgressedNotification] field
    Public ReadOnly Property TransferedFrom_ProgressedNotification_Label() As String
        Get
            Dim result As String = ""
            ' Same two-step lookup as the other labels: the hook keyed by the property name first,
            ' then the shared language string for the column.
            If UserGetLabelDsc("TransferedFrom_ProgressedNotification", result) = False Then
                result = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            End If

            Return result
        End Get
    End Property

    ''' Returns true if the [ProgressedNotification] field should be displayed
    Public ReadOnly Property TransferedFrom_ProgressedNotification_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ProgressedNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.FullView Then
                        ' In FullView a date that is Nothing hides the row. Outside FullView the
                        ' label still shows, and the _Formatted value is then an empty string.
                        If (TransferedFrom_ProgressedNotification Is Nothing) Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the field: Term1InvoiceLineID
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term1InvoiceLineID")>
    Public ReadOnly Property TransferedFrom_Term1InvoiceLineID() As Guid?
        Get
            ' Returns a fixed Guid in design mode, so the invoice line properties never touch the
            ' lookup inside the designer.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Passes the nullable Guid through unchanged; Nothing here drives the FullView hiding
            ' in TransferedFrom_Term1InvoiceLineID_Visible.
            Return TransferedFrom_TuitionApplicantLK?.Term1InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Term1InvoiceLineID_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("TransferedFrom_Term1InvoiceLineID", result) = False Then
                ' The fallback caption is used exactly as written when the language table has no
                ' entry for Term1InvoiceLineID.
                result = XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1Invoice Line ID")
            End If

            Return result
        End Get
    End Property

    ''' Returns true if the [Term1InvoiceLineID] field should be displayed
    Public ReadOnly Property TransferedFrom_Term1InvoiceLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Term1InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.FullView Then
                        ' Checks the same getter the view binds to, so the visibility always
                        ' agrees with what the field would display.
                        If (TransferedFrom_Term1InvoiceLineID Is Nothing) Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the field: Term2InvoiceLineID
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term2InvoiceLineID")>
    Public ReadOnly Property TransferedFrom_Term2InvoiceLineID() As Guid?
        Get
            ' Same design-mode short circuit as the other invoice line IDs.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Nothing when either the lookup record or its Term2InvoiceLineID is missing.
            Return TransferedFrom_TuitionApplicantLK?.Term2InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Term2InvoiceLineID_Label() As String
        Get
            Dim result As String = ""
            ' The hook key carries the TransferedFrom_ prefix, but the language key does not, so a
            ' custom caption for this view needs the prefixed name.
            If UserGetLabelDsc("TransferedFrom_Term2InvoiceLineID", result) = False Then
                result = XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2Invoice Line ID")
            End If

            Return result
        End Get
    End Property

    ''' Returns true if the [Term2InvoiceLineID] field should be displayed
    Public ReadOnly Property TransferedFrom_Term2InvoiceLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Term2InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.FullView Then
                        ' Hidden in FullView when no term 2 invoice line is recorded; shown in
                        ' every other mode whatever its value.
                        If (TransferedFrom_Term2InvoiceLineID Is Nothing) Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the field: Term3InvoiceLineID
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term3InvoiceLineID")>
    Public ReadOnly Property TransferedFrom_Term3InvoiceLineID() As Guid?
        Get
            ' Design mode skips the lookup and returns a fixed Guid.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Reads the term 3 invoice line ID through the null-conditional lookup.
            Return TransferedFrom_TuitionApplicantLK?.Term3InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Term3InvoiceLineID_Label() As String
        Get
            Dim result As String = ""
            ' Falls back to the shared language string only when the user-code hook returns False.
            If UserGetLabelDsc("TransferedFrom_Term3InvoiceLineID", result) = False Then
                result = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3Invoice Line ID")
            End If

            Return result
        End Get
    End Property

    ''' Returns true if the [Term3InvoiceLineID] field should be displayed
    Public ReadOnly Property TransferedFrom_Term3InvoiceLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Term3InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.FullView Then
                        ' An empty term 3 link in FullView makes this return False; the same
                        ' record outside FullView returns True from the Else branch.
                        If (TransferedFrom_Term3InvoiceLineID Is Nothing) Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the field: Term4InvoiceLineID
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term4InvoiceLineID")>
    Public ReadOnly Property TransferedFrom_Term4InvoiceLineID() As Guid?
        Get
            ' Design mode returns the fixed Guid instead of reading the lookup.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Nothing propagates when the applicant record is not linked.
            Return TransferedFrom_TuitionApplicantLK?.Term4InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Term4InvoiceLineID_Label() As String
        Get
            Dim result As String = ""
            ' Label resolution order is the hook first, then the language table with the column
            ' name as its key.
            If UserGetLabelDsc("TransferedFrom_Term4InvoiceLineID", result) = False Then
                result = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4Invoice Line ID")
            End If

            Return result
        End Get
    End Property

    ''' Returns true if the [Term4InvoiceLineID] field should be displayed
    Public ReadOnly Property TransferedFrom_Term4InvoiceLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Term4InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.FullView Then
                        ' The FullView rule treats any value other than Nothing as displayable,
                        ' including whatever Guid is stored.
                        If (TransferedFrom_Term4InvoiceLineID Is Nothing) Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the field: Term5InvoiceLineID
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term5InvoiceLineID")>
    Public ReadOnly Property TransferedFrom_Term5InvoiceLineID() As Guid?
        Get
            ' Design mode again bypasses the lookup for the term 5 invoice line.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Passes the term 5 invoice line ID through, or Nothing when no record is linked.
            Return TransferedFrom_TuitionApplicantLK?.Term5InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Term5InvoiceLineID_Label() As String
        Get
            Dim result As String = ""
            ' Caption comes from the hook when it returns True, otherwise from the language table.
            If UserGetLabelDsc("TransferedFrom_Term5InvoiceLineID", result) = False Then
                result = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5Invoice Line ID")
            End If

            Return result
        End Get
    End Property

    ''' Returns true if the [Term5InvoiceLineID] field should be displayed
    Public ReadOnly Property TransferedFrom_Term5InvoiceLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Term5InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.FullView Then
                        ' Follows the same Hide / Show / Default order as the other invoice line
                        ' flags, so user code can force this field on even when it is empty.
                        If (TransferedFrom_Term5InvoiceLineID Is Nothing) Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the field: Term6InvoiceLineID
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term6InvoiceLineID")>
    Public ReadOnly Property TransferedFrom_Term6InvoiceLineID() As Guid?
        Get
            ' Design-mode value for the last of the six invoice line IDs.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Reads Term6InvoiceLineID from the linked applicant, or gives Nothing when none is
            ' linked.
            Return TransferedFrom_TuitionApplicantLK?.Term6InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Term6InvoiceLineID_Label() As String
        Get
            Dim result As String = ""
            ' The hook is keyed by TransferedFrom_Term6InvoiceLineID; the language entry by
            ' Term6InvoiceLineID.
            If UserGetLabelDsc("TransferedFrom_Term6InvoiceLineID", result) = False Then
                result = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6Invoice Line ID")
            End If

            Return result
        End Get
    End Property

    ''' Returns true if the [Term6InvoiceLineID] field should be displayed
    Public ReadOnly Property TransferedFrom_Term6InvoiceLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Term6InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.FullView Then
                        ' In FullView the field disappears when no term 6 invoice line exists.
                        If (TransferedFrom_Term6InvoiceLineID Is Nothing) Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the field: PupilSchoolClass
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilSchoolClass", MaxLength:=20)>
    Public ReadOnly Property TransferedFrom_PupilSchoolClass() As String
        Get
            ' For strings the design-mode value is a readable literal naming the field, so the
            ' designer shows which binding it is looking at.
            If Bootstrapper.IsDesignMode Then
                Return "(PupilSchoolClass Value)"
            End If

            ' A string result can be Nothing when no record is linked; the _Visible check below
            ' handles that case too.
            Return TransferedFrom_TuitionApplicantLK?.PupilSchoolClass
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_PupilSchoolClass_Label() As String
        Get
            Dim result As String = ""
            ' Caption resolution is identical to the other fields: hook first, then the language
            ' string keyed by PupilSchoolClass.
            If UserGetLabelDsc("TransferedFrom_PupilSchoolClass", result) = False Then
                result = XperiosLanguage.GetLanguageString("PupilSchoolClass", "Pupil School Class")
            End If

            Return result
        End Get
    End Property

    ''' Returns true if the [PupilSchoolClass] field should be displayed
    Public ReadOnly Property TransferedFrom_PupilSchoolClass_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_PupilSchoolClass")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.FullView Then
                        ' In VB, comparing a String with "" using = is also True when the string
                        ' is Nothing, so a missing lookup record and an empty class both hide the
                        ' field in FullView.
                        If TransferedFrom_PupilSchoolClass = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the field: Gender
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Gender")>
    Public ReadOnly Property TransferedFrom_Gender() As Guid?
        Get
            ' Gender is held as a Guid, so design mode returns a fixed Guid like the ID fields.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Passes the Gender Guid through as it is stored on the applicant record.
            Return TransferedFrom_TuitionApplicantLK?.Gender
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Gender_Label() As String
        Get
            Dim result As String = ""
            ' Here the language key and the fallback text are both Gender.
            If UserGetLabelDsc("TransferedFrom_Gender", result) = False Then
                result = XperiosLanguage.GetLanguageString("Gender", "Gender")
            End If

            Return result
        End Get
    End Property

    ''' Returns true if the [Gender] field should be displayed
    Public ReadOnly Property TransferedFrom_Gender_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.FullView Then
                        ' Because Gender is a nullable Guid, emptiness is tested with Is Nothing
                        ' rather than comparing with "".
                        If (TransferedFrom_Gender Is Nothing) Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the field: PupilSchoolYear
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilSchoolYear", MaxLength:=10)>
    Public ReadOnly Property TransferedFrom_PupilSchoolYear() As String
        Get
            ' Design-mode text identifies the PupilSchoolYear binding in the designer.
            If Bootstrapper.IsDesignMode Then
                Return "(PupilSchoolYear Value)"
            End If

            ' Nothing when the applicant lookup is missing; a stored string is returned unchanged.
            Return TransferedFrom_TuitionApplicantLK?.PupilSchoolYear
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_PupilSchoolYear_Label() As String
        Get
            Dim result As String = ""
            ' Uses the same hook-then-language-table order as every other label here.
            If UserGetLabelDsc("TransferedFrom_PupilSchoolYear", result) = False Then
                result = XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
            End If

            Return result
        End Get
    End Property

    ''' Returns true if the [PupilSchoolYear] field should be displayed
    Public ReadOnly Property TransferedFrom_PupilSchoolYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_PupilSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.FullView Then
                        ' VB string equality makes Nothing equal to "", so both a missing record
                        ' and an empty year hide the field in FullView.
                        If TransferedFrom_PupilSchoolYear = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the field: PupilDOB
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilDOB")>
    Public ReadOnly Property TransferedFrom_PupilDOB() As Date?
        Get
            ' As with the notification date, this literal is converted to a Date for the Date?
            ' return type.
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If

            ' Returns the pupil's date of birth, or Nothing when no applicant record is linked.
            Return TransferedFrom_TuitionApplicantLK?.PupilDOB
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_PupilDOB_Formatted() As String
        Get
            Dim result As String = ""
            ' User code gets the first chance to format the date, even when it is Nothing.
            If UserGetFormattedValue("TransferedFrom_PupilDOB", result) = False Then
                ' The empty result keeps the bound text blank instead of formatting a missing
                ' date.
                If Me.TransferedFrom_PupilDOB Is Nothing Then Return ""
                ' Same dd-MMM-yy pattern and UI culture as the notification date, so a birth date
                ' of 15 September 2012 shows as "15-Sep-12" under an English UI culture.
                result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_PupilDOB)
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_PupilDOB_Label() As String
        Get
            Dim result As String = ""
            ' The fallback caption "Pupil DOB" applies only when the language table has no
            ' PupilDOB entry.
            If UserGetLabelDsc("TransferedFrom_PupilDOB", result) = False Then
                result = XperiosLanguage.GetLanguageString("PupilDOB", "Pupil DOB")
            End If

            Return result
        End Get
    End Property

    ''' Returns true if the [PupilDOB] field should be displayed
    Public ReadOnly Property TransferedFrom_PupilDOB_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_PupilDOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.FullView Then
                        ' A missing birth date hides the row in FullView; other view modes keep
                        ' it.
                        If (TransferedFrom_PupilDOB Is Nothing) Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the field: RemissionDsc
    ''' </summary>
    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
    Public ReadOnly Property TransferedFrom_RemissionDsc() As String
        Get
            ' Design-mode text stands in for the description so the designer can show the text
            ' binding.
            If Bootstrapper.IsDesignMode Then
                Return "(RemissionDsc Value)"
            End If

            ' This column belongs to tblRemission, yet it is read from the same
            ' TransferedFrom_TuitionApplicantLK object as the applicant columns.
            Return TransferedFrom_TuitionApplicantLK?.RemissionDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_RemissionDsc_Label() As String
        Get
            Dim result As String = ""
            ' Here the fallback caption is "Remission", which differs from the key, so the screen
            ' text and the key do not line up one-to-one.
            If UserGetLabelDsc("TransferedFrom_RemissionDsc", result) = False Then
                result = XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
            End If

            Return result
        End Get
    End Property

    ''' Returns true if the [RemissionDsc] field should be displayed
    Public ReadOnly Property TransferedFrom_RemissionDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.FullView Then
                        ' A Nothing or empty description both equal "" under VB string comparison,
                        ' so both hide the field in FullView.
                        If TransferedFrom_RemissionDsc = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the field: RemissionType
    ''' </summary>
    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
    Public ReadOnly Property TransferedFrom_RemissionType() As String
        Get
            ' In design mode this returns the longer literal, not a one-character value.
            If Bootstrapper.IsDesignMode Then
                Return "(RemissionType Value)"
            End If

            ' The value comes from the remission columns carried on the linked applicant lookup.
            Return TransferedFrom_TuitionApplicantLK?.RemissionType
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_RemissionType_Label() As String
        Get
            Dim result As String = ""
            ' Hook first, then the language string keyed by RemissionType.
            If UserGetLabelDsc("TransferedFrom_RemissionType", result) = False Then
                result = XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
            End If

            Return result
        End Get
    End Property

    ''' Returns true if the [RemissionType] field should be displayed
    Public ReadOnly Property TransferedFrom_RemissionType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.FullView Then
                        ' Hidden in FullView when the remission type is missing or empty; shown in
                        ' every other mode.
                        If TransferedFrom_RemissionType = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the field: RemissionValue
    ''' </summary>
    <VSEditor("tblRemission", "RemissionValue")>
    Public ReadOnly Property TransferedFrom_RemissionValue() As Single?
        Get
            ' The Integer literal 1 widens to Single for the nullable return type.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' Nothing when no applicant is linked or it has no remission value.
            Return TransferedFrom_TuitionApplicantLK?.RemissionValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_RemissionValue_Formatted() As String
        Get
            Dim result As String = ""
            ' Unlike the date fields, there is no Nothing check before formatting; String.Format
            ' turns a Nothing argument into an empty string, so the result is "" in that case.
            If UserGetFormattedValue("TransferedFrom_RemissionValue", result) = False Then
                ' No format pattern is given and no culture is passed, so the number uses the
                ' current culture's default Single formatting. For example, 12.5 gives "12.5"
                ' under an English culture and "12,5" where the comma is the decimal separator.
                result = String.Format("{0}", TransferedFrom_RemissionValue)
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_RemissionValue_Label() As String
        Get
            Dim result As String = ""
            ' The label follows the same order as every other caption: the hook keyed by
            ' TransferedFrom_RemissionValue, then the language entry RemissionValue.
            If UserGetLabelDsc("TransferedFrom_RemissionValue", result) = False Then
                result = XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")
            End If

            Return result
        End Get
    End Property

#End Region

End Class
