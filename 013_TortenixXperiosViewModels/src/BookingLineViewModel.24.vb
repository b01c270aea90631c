Imports Tortenix.Xperios.Core
Imports TortenixCoreEnums = Tortenix.Xperios.Core.TortenixCoreEnums
Imports DataProxy = Tortenix.Xperios.DataProxy
Imports ModelsForm = Tortenix.Xperios.Models.Form
Imports Tortenix.Xperios.Models
Imports System.Threading

Partial Public Class BookingLineViewModel


#Region " TransferedFrom DataProxy "


    ''' <summary>
    ''' The override is looked up under the prefixed property name, but the translation fallback
    ''' uses the bare column name "ProgressedFrom". Renaming the property means updating both keys
    ''' separately.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ProgressedFrom_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("TransferedFrom_ProgressedFrom", s) Then s = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Precedence is fixed: the user code override wins, then the view mode rule, then the value
    ''' check. The other _Visible properties in this region follow the same order.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ProgressedFrom_Visible As Boolean
        Get
            ' Hide or Show from user code ends the check at once, whatever the view mode or
            ' whether the value is empty.
            Select Case UserCodeCheckVisibility("TransferedFrom_ProgressedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--- Not specified, apply default rules...
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Only in View mode does an empty value hide the field, so read-only
                            ' screens don't show blank transferred details.
                            If TransferedFrom_ProgressedFrom Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        ' In every mode other than View the field is shown even when no applicant
                        ' is linked and the value is Nothing.
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when the override returns a value outside the three listed cases, and
            ' such a value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Alt key + N
    ''' Date tuition notification was sent
    ''' </summary>
    ''' <value>The ProgressedNotification column represents a Date field in tblTuitionApplicant database table.</value>
    <VSEditor("tblTuitionApplicant", "ProgressedNotification")>
    Public ReadOnly Property TransferedFrom_ProgressedNotification As Date?
        Get
            ' A fixed sample lets the designer render without a loaded booking; the string is
            ' converted implicitly to Date. At run time the result is Nothing whenever no
            ' applicant is linked.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            '--- return the reference property value...
            Return TransferedFrom_TuitionApplicantLK?.ProgressedNotification
        End Get
    End Property
    ''' <summary>
    ''' Display text for the notification date, or an empty string when there is no date.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ProgressedNotification_Formatted As String
        Get
            Dim s As String = ""
            ' A user formatter that returns True supplies the text as it stands, even an empty
            ' one; the built-in format applies only otherwise.
            If Not UserGetFormattedValue("TransferedFrom_ProgressedNotification", s) Then
                If TransferedFrom_ProgressedNotification IsNot Nothing Then
                    ' Month names come from CurrentUICulture, not CurrentCulture. For example, 5
                    ' March 2024 shows as "05-Mar-24" under an English UI culture, and the
                    ' two-digit year hides the century.
                    s = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_ProgressedNotification)
                End If
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ProgressedNotification_Label As String
        Get
            Dim s As String = ""
            ' The fallback key is the bare column name, with an English default.
            If Not UserGetLabelDsc("TransferedFrom_ProgressedNotification", s) Then s = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            Return s
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ProgressedNotification_Visible As Boolean
        Get
            ' User code Hide or Show overrides the default; otherwise visibility depends on the
            ' view mode.
            Select Case UserCodeCheckVisibility("TransferedFrom_ProgressedNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--- Not specified, apply default rules...
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' This tests the raw date, not the formatted text. A user formatter
                            ' that returns an empty string leaves the field visible.
                            If TransferedFrom_ProgressedNotification Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            ' Only an override value outside the three listed cases reaches here, and it hides the
            ' field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Alt key + ? 
    ''' Links to the Invoice Line for this Term 1 charge.
    ''' </summary>
    ''' <value>The Term1InvoiceLineID column represents a Unique ID field in tblTuitionApplicant database table.</value>
    <VSEditor("tblTuitionApplicant", "Term1InvoiceLineID")>
    Public ReadOnly Property TransferedFrom_Term1InvoiceLineID As Guid?
        Get
            ' Placeholder Guid for design mode only, so the designer has a non-null value to bind.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            '--- return the reference property value...
            Return TransferedFrom_TuitionApplicantLK?.Term1InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Term1InvoiceLineID_Label As String
        Get
            Dim s As String = ""
            ' Translation key is the bare column name; the override uses the prefixed name.
            If Not UserGetLabelDsc("TransferedFrom_Term1InvoiceLineID", s) Then s = XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
            Return s
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Term1InvoiceLineID_Visible As Boolean
        Get
            ' User code Hide or Show takes precedence over the default rule.
            Select Case UserCodeCheckVisibility("TransferedFrom_Term1InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--- Not specified, apply default rules...
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode the field is hidden when there is no Term 1 invoice
                            ' line, or when no applicant is linked at all.
                            If TransferedFrom_Term1InvoiceLineID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Alt key + 2
    ''' Links to the Invoice Line for this Term 2 charge.
    ''' </summary>
    ''' <value>The Term2InvoiceLineID column represents a Unique ID field in tblTuitionApplicant database table.</value>
    <VSEditor("tblTuitionApplicant", "Term2InvoiceLineID")>
    Public ReadOnly Property TransferedFrom_Term2InvoiceLineID As Guid?
        Get
            ' Placeholder Guid for design mode only; at run time the value is Nothing when no
            ' applicant is linked.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            '--- return the reference property value...
            Return TransferedFrom_TuitionApplicantLK?.Term2InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Term2InvoiceLineID_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Term2InvoiceLineID", s) Then s = XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Same precedence as the other term lines: user code first, then View mode hides a missing
    ''' Term 2 line.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Term2InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Term2InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--- Not specified, apply default rules...
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Nothing here covers both a missing Term 2 line and a missing linked
                            ' applicant.
                            If TransferedFrom_Term2InvoiceLineID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Alt key + 3
    ''' Links to the Invoice Line for this Term 3 charge.
    ''' </summary>
    ''' <value>The Term3InvoiceLineID column represents a Unique ID field in tblTuitionApplicant database table.</value>
    <VSEditor("tblTuitionApplicant", "Term3InvoiceLineID")>
    Public ReadOnly Property TransferedFrom_Term3InvoiceLineID As Guid?
        Get
            ' Placeholder Guid for design mode only.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            '--- return the reference property value...
            Return TransferedFrom_TuitionApplicantLK?.Term3InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Term3InvoiceLineID_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Term3InvoiceLineID", s) Then s = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' User code first; otherwise only View mode hides a missing Term 3 line.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Term3InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Term3InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--- Not specified, apply default rules...
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If TransferedFrom_Term3InvoiceLineID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Alt key + 4
    ''' Links to the Invoice Line for this Term 4 charge.
    ''' </summary>
    ''' <value>The Term4InvoiceLineID column represents a Unique ID field in tblTuitionApplicant database table.</value>
    <VSEditor("tblTuitionApplicant", "Term4InvoiceLineID")>
    Public ReadOnly Property TransferedFrom_Term4InvoiceLineID As Guid?
        Get
            ' Placeholder Guid for design mode only.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            '--- return the reference property value...
            Return TransferedFrom_TuitionApplicantLK?.Term4InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Term4InvoiceLineID_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Term4InvoiceLineID", s) Then s = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' User code first; otherwise only View mode hides a missing Term 4 line.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Term4InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Term4InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--- Not specified, apply default rules...
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If TransferedFrom_Term4InvoiceLineID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Alt key + 5
    ''' Links to the Invoice Line for this Term 5 charge.
    ''' </summary>
    ''' <value>The Term5InvoiceLineID column represents a Unique ID field in tblTuitionApplicant database table.</value>
    <VSEditor("tblTuitionApplicant", "Term5InvoiceLineID")>
    Public ReadOnly Property TransferedFrom_Term5InvoiceLineID As Guid?
        Get
            ' Placeholder Guid for design mode only.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            '--- return the reference property value...
            Return TransferedFrom_TuitionApplicantLK?.Term5InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Term5InvoiceLineID_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Term5InvoiceLineID", s) Then s = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' User code first; otherwise only View mode hides a missing Term 5 line.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Term5InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Term5InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--- Not specified, apply default rules...
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If TransferedFrom_Term5InvoiceLineID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Alt key + 6
    ''' Links to the Invoice Line for this Term 6 charge.
    ''' </summary>
    ''' <value>The Term6InvoiceLineID column represents a Unique ID field in tblTuitionApplicant database table.</value>
    <VSEditor("tblTuitionApplicant", "Term6InvoiceLineID")>
    Public ReadOnly Property TransferedFrom_Term6InvoiceLineID As Guid?
        Get
            ' Placeholder Guid for design mode only.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            '--- return the reference property value...
            Return TransferedFrom_TuitionApplicantLK?.Term6InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Term6InvoiceLineID_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Term6InvoiceLineID", s) Then s = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' User code first; otherwise only View mode hides a missing Term 6 line.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Term6InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Term6InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--- Not specified, apply default rules...
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If TransferedFrom_Term6InvoiceLineID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Alt key + O
    ''' Class of pupil for this year, or previous school year
    ''' </summary>
    ''' <value>The PupilSchoolClass column represents a Alphanumeric field in tblTuitionApplicant database table.</value>
    <VSEditor("tblTuitionApplicant", "PupilSchoolClass", MaxLength:=20)>
    Public ReadOnly Property TransferedFrom_PupilSchoolClass As String
        Get
            ' Design-time sample text; at run time the class is Nothing when no applicant is
            ' linked.
            If Bootstrapper.IsDesignMode Then Return "(PupilSchoolClass Value)"
            '--- return the reference property value...
            Return TransferedFrom_TuitionApplicantLK?.PupilSchoolClass
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_PupilSchoolClass_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("TransferedFrom_PupilSchoolClass", s) Then s = XperiosLanguage.GetLanguageString("PupilSchoolClass", "Pupil School Class")
            Return s
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_PupilSchoolClass_Visible As Boolean
        Get
            ' User code Hide or Show takes precedence over the empty-value rule below.
            Select Case UserCodeCheckVisibility("TransferedFrom_PupilSchoolClass")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--- Not specified, apply default rules...
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In Visual Basic, Nothing = "" is True, so this hides the field both
                            ' for a blank class and for a booking with no linked applicant.
                            If TransferedFrom_PupilSchoolClass = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Alt key + P
    ''' This is the male or female ID of the pupil applying fro the tuition place..
    ''' </summary>
    ''' <value>The Gender column represents a Linked Dropdown (or combobox) field in tblTuitionApplicant database table.</value>
    <VSEditor("tblTuitionApplicant", "Gender")>
    Public ReadOnly Property TransferedFrom_Gender As Guid?
        Get
            ' Placeholder Guid for design mode only. Gender is held as a Guid id, not as text.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            '--- return the reference property value...
            Return TransferedFrom_TuitionApplicantLK?.Gender
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Gender_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Gender", s) Then s = XperiosLanguage.GetLanguageString("Gender", "Gender")
            Return s
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Gender_Visible As Boolean
        Get
            ' User code first; otherwise only View mode applies the empty check.
            Select Case UserCodeCheckVisibility("TransferedFrom_Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--- Not specified, apply default rules...
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Only the id is tested; the field is hidden only when the id is
                            ' Nothing, without looking up the text it points to.
                            If TransferedFrom_Gender Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Alt key + V
    ''' The school year for which the pupil is applying. If the recommendation is accepted this shold be the current school year..
    ''' </summary>
    ''' <value>The PupilSchoolYear column represents a Alphanumeric field in tblTuitionApplicant database table.</value>
    <VSEditor("tblTuitionApplicant", "PupilSchoolYear", MaxLength:=10)>
    Public ReadOnly Property TransferedFrom_PupilSchoolYear As String
        Get
            ' Design-time sample text. At run time the value is Nothing when no applicant is
            ' linked.
            If Bootstrapper.IsDesignMode Then Return "(PupilSchoolYear Value)"
            '--- return the reference property value...
            Return TransferedFrom_TuitionApplicantLK?.PupilSchoolYear
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_PupilSchoolYear_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("TransferedFrom_PupilSchoolYear", s) Then s = XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' User code Hide or Show takes precedence over the empty-value rule.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_PupilSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_PupilSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--- Not specified, apply default rules...
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Nothing = "" is True in Visual Basic, so a missing applicant and a
                            ' blank year both hide the field in View mode.
                            If TransferedFrom_PupilSchoolYear = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Alt key + B
    ''' Date of Birth for the pupil applying..
    ''' </summary>
    ''' <value>The PupilDOB column represents a Date field in tblTuitionApplicant database table.</value>
    <VSEditor("tblTuitionApplicant", "PupilDOB")>
    Public ReadOnly Property TransferedFrom_PupilDOB As Date?
        Get
            ' Design-time sample date, converted implicitly from the string. At run time the value
            ' is Nothing when no applicant is linked.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            '--- return the reference property value...
            Return TransferedFrom_TuitionApplicantLK?.PupilDOB
        End Get
    End Property
    ''' <summary>
    ''' Display text for the birth date, or an empty string when there is none.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_PupilDOB_Formatted As String
        Get
            Dim s As String = ""
            ' A user formatter that returns True supplies the final text, even an empty one.
            If Not UserGetFormattedValue("TransferedFrom_PupilDOB", s) Then
                If TransferedFrom_PupilDOB IsNot Nothing Then
                    ' Uses CurrentUICulture month names and a two-digit year. For example, 14
                    ' February 2015 shows as "14-Feb-15", so the century cannot be read from the
                    ' text.
                    s = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_PupilDOB)
                End If
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_PupilDOB_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("TransferedFrom_PupilDOB", s) Then s = XperiosLanguage.GetLanguageString("PupilDOB", "Pupil DOB")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Tests the raw date, not the formatted text, after the user code override.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_PupilDOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_PupilDOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--- Not specified, apply default rules...
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If TransferedFrom_PupilDOB Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Alt key + A
    ''' The vat code is determined by the academy in which the pupil will study..
    ''' </summary>
    ''' <value>The VATCode column represents a Unique ID field in tblTuitionApplicant database table.</value>
    <VSEditor("tblTuitionApplicant", "VATCode")>
    Public ReadOnly Property TransferedFrom_VATCode As Guid?
        Get
            ' Placeholder Guid for design mode only.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            '--- return the reference property value...
            Return TransferedFrom_TuitionApplicantLK?.VATCode
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_VATCode_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("TransferedFrom_VATCode", s) Then s = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' User code first; otherwise only View mode hides a missing VAT code.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--- Not specified, apply default rules...
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A missing VAT code and a booking with no linked applicant both give
                            ' Nothing here.
                            If TransferedFrom_VATCode Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' used for remission tying raising optional fee lines.
    ''' </summary>
    ''' <value>The RemissionDsc column represents a Alphanumeric field in tblRemission database table.</value>
    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
    Public ReadOnly Property TransferedFrom_RemissionDsc As String
        Get
            ' Design-time sample text; at run time the value is Nothing when no applicant is
            ' linked.
            If Bootstrapper.IsDesignMode Then Return "(RemissionDsc Value)"
            '--- return the reference property value...
            Return TransferedFrom_TuitionApplicantLK?.RemissionDsc
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_RemissionDsc_Label As String
        Get
            Dim s As String = ""
            ' The English fallback is "Remission", not the column name, so the override and the
            ' translation can differ in wording.
            If Not UserGetLabelDsc("TransferedFrom_RemissionDsc", s) Then s = XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
            Return s
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_RemissionDsc_Visible As Boolean
        Get
            ' User code Hide or Show takes precedence over the empty-value rule.
            Select Case UserCodeCheckVisibility("TransferedFrom_RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--- Not specified, apply default rules...
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Nothing = "" is True in Visual Basic, so a blank description and a
                            ' missing applicant both hide the field in View mode.
                            If TransferedFrom_RemissionDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' S = Subsidy reduces in the amount paid by the customer  or purchser by some amount or percentage, but cuts are only charged for the reduced amount. 
    ''' R = Remmsion refunds the customer the amount under this option. The full amount is put onto the invoice and is fully paid, before the refund is made.
    ''' </summary>
    ''' <value>The RemissionType column represents a Alphanumeric field in tblRemission database table.</value>
    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
    Public ReadOnly Property TransferedFrom_RemissionType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(RemissionType Value)"
            '--- return the reference property value...
            Return TransferedFrom_TuitionApplicantLK?.RemissionType
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_RemissionType_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("TransferedFrom_RemissionType", s) Then s = XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
            Return s
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_RemissionType_Visible As Boolean
        Get
            ' User code Hide or Show takes precedence over the empty-value rule.
            Select Case UserCodeCheckVisibility("TransferedFrom_RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--- Not specified, apply default rules...
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Nothing = "" is True in Visual Basic, so a missing applicant and a
                            ' blank type both hide the field.
                            If TransferedFrom_RemissionType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' the value of this remission e.g. -???
    ''' </summary>
    ''' <value>The RemissionValue column represents a Number field in tblRemission database table.</value>
    <VSEditor("tblRemission", "RemissionValue")>
    Public ReadOnly Property TransferedFrom_RemissionValue As Single?
        Get
            ' Design-time sample number; at run time the value is Nothing when no applicant is
            ' linked.
            If Bootstrapper.IsDesignMode Then Return 1.0F
            '--- return the reference property value...
            Return TransferedFrom_TuitionApplicantLK?.RemissionValue
        End Get
    End Property
    ''' <summary>
    ''' Display text for the remission value, with no fixed number of decimals.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_RemissionValue_Formatted As String
        Get
            Dim s As String = ""
            ' A user formatter that returns True supplies the final text, even an empty one.
            If Not UserGetFormattedValue("TransferedFrom_RemissionValue", s) Then
                ' No format provider is given, so CurrentCulture applies, not CurrentUICulture as
                ' the dates use. For example, 12.5 shows as "12,5" under a comma-decimal culture.
                ' A Nothing value formats as an empty string.
                s = String.Format("{0}", TransferedFrom_RemissionValue)
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_RemissionValue_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("TransferedFrom_RemissionValue", s) Then s = XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")
            Return s
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_RemissionValue_Visible As Boolean
        Get
            ' User code Hide or Show takes precedence over the zero rule below.
            Select Case UserCodeCheckVisibility("TransferedFrom_RemissionValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--- Not specified, apply default rules...
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Comparing a Nothing Single? with 0 yields Nothing, which If treats
                            ' as False. So in View mode a value of exactly 0 hides the field,
                            ' while a missing value or missing applicant leaves it visible.
                            If TransferedFrom_RemissionValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' used for subsidy tying raising optional fee lines.
    ''' </summary>
    ''' <value>The SubsidyDsc column represents a Alphanumeric field in tblSubsidy database table.</value>
    <VSEditor("tblSubsidy", "SubsidyDsc", MaxLength:=50)>
    Public ReadOnly Property TransferedFrom_SubsidyDsc As String
        Get
            ' Design-time sample text; at run time the value is Nothing when no applicant is
            ' linked.
            If Bootstrapper.IsDesignMode Then Return "(SubsidyDsc Value)"
            '--- return the reference property value...
            Return TransferedFrom_TuitionApplicantLK?.SubsidyDsc
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_SubsidyDsc_Label As String
        Get
            Dim s As String = ""
            ' The English fallback is "Subsidy", not the column name.
            If Not UserGetLabelDsc("TransferedFrom_SubsidyDsc", s) Then s = XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
            Return s
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_SubsidyDsc_Visible As Boolean
        Get
            ' User code Hide or Show takes precedence over the empty-value rule.
            Select Case UserCodeCheckVisibility("TransferedFrom_SubsidyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--- Not specified, apply default rules...
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Nothing = "" is True in Visual Basic, so a blank description and a
                            ' missing applicant both hide the field in View mode.
                            If TransferedFrom_SubsidyDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' S = Subsidy reduces in the amount paid by the customer  or purchser by some amount or percentage, but cuts are only charged for the reduced amount. 
    ''' R = Remmsion refunds the customer the amount under this option. The full amount is put onto the invoice and is fully paid, before the refund is made.
    ''' </summary>
    ''' <value>The SubsidyType column represents a Alphanumeric field in tblSubsidy database table.</value>
    <VSEditor("tblSubsidy", "SubsidyType", MaxLength:=1)>
    Public ReadOnly Property TransferedFrom_SubsidyType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SubsidyType Value)"
            '--- return the reference property value...
            Return TransferedFrom_TuitionApplicantLK?.SubsidyType
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_SubsidyType_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("TransferedFrom_SubsidyType", s) Then s = XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
            Return s
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_SubsidyType_Visible As Boolean
        Get
            ' User code Hide or Show takes precedence over the empty-value rule.
            Select Case UserCodeCheckVisibility("TransferedFrom_SubsidyType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--- Not specified, apply default rules...
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Nothing = "" is True in Visual Basic, so a missing applicant and a
                            ' blank type both hide the field in View mode.
                            If TransferedFrom_SubsidyType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region
End Class
