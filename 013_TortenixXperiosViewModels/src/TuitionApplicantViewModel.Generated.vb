' Exposes read-only display properties for the tuition applicant view model. Most fields are read
' from the TransferedFrom_TuitionApplicantLK lookup object; one VAT reference is read from
' VATCode_VATCodeLK, and there is a school-year visibility flag. Each field has a value getter, a
' _Label string, sometimes a _Formatted string, and usually a _Visible flag. Value getters return
' fixed placeholders in design mode and otherwise read the lookup through a null-conditional
' access. Labels and formatted text ask a user hook first and fall back to XperiosLanguage or a
' format string only when the hook returns False. Visibility asks UserCodeCheckVisibility first,
' then in Normal view mode hides fields whose value is empty or zero; Option Explicit Off lets
' undeclared variables compile in this file.
Option Explicit Off
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Xml.Serialization
Imports System.Threading


Partial Public Class TuitionApplicantViewModel


    ''' <summary>
    ''' Date text uses the UI culture rather than the formatting culture, so the abbreviated month
    ''' name follows the user's display language; the dd-MMM-yy pattern gives a two-digit day, an
    ''' abbreviated month and a two-digit year.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_DOB_Formatted As String
        Get
            ' Starting from an empty string means a date with no value and no hook result yields
            ' "" rather than Nothing, so bound text never receives a null.
            Dim sReturn As String = ""
            ' The user hook gets first say. Only when it returns False does the built-in pattern
            ' apply; when it returns True the getter returns whatever sReturn holds after the
            ' call.
            If UserGetFormattedValue("TransferedFrom_DOB", sReturn) = False Then
                If TransferedFrom_DOB.HasValue Then
                    ' HasValue was checked just above, so the boxed value is a real DateTime and
                    ' the {0:dd-MMM-yy} specifier formats it instead of producing an empty string.
                    sReturn = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_DOB)
                End If
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_DOB_Label As String
        Get
            Dim sReturn As String = ""
            ' Every label in this file resolves the same way: UserGetLabelDsc is asked with the
            ' full view-model property name, and on False the language table is queried with the
            ' bare column key and an English default, here key "DOB" with default "DOB".
            If UserGetLabelDsc("TransferedFrom_DOB", sReturn) = False Then
                sReturn = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_DOB_Visible As Boolean
        Get
            ' An explicit Hide or Show from the visibility hook decides outright. Any other enum
            ' value falls through to the view-mode rule below.
            Select Case UserCodeCheckVisibility("TransferedFrom_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            ' Outside Normal view mode nothing below returns False, so the field is shown.
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Normal
                    ' In Normal mode a date without a value hides the field; this covers both an
                    ' unset date and, where the date comes from an unset lookup, a Nothing result.
                    If TransferedFrom_DOB.HasValue = False Then
                        Return False
                    End If
            End Select
            Return True
        End Get
    End Property
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property TransferedFrom_SchoolYearOffset As Integer?
        Get
            ' The VSEditor attribute carries a table name and a column name for this field. In
            ' design mode the getter returns 1 so a designer has a number to render without a
            ' loaded lookup.
            If Bootstrapper.IsDesignMode Then Return 1
            ' The ?. access yields Nothing when TransferedFrom_TuitionApplicantLK is Nothing, so
            ' the getter returns an empty Integer? instead of throwing.
            Return TransferedFrom_TuitionApplicantLK?.SchoolYearOffset
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_SchoolYearOffset_Label As String
        Get
            Dim sReturn As String = ""
            ' The lookup key is the bare column name "SchoolYearOffset", while the hook receives
            ' the prefixed property name, so a hook override can target this transferred-from copy
            ' separately.
            If UserGetLabelDsc("TransferedFrom_SchoolYearOffset", sReturn) = False Then
                sReturn = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_SchoolYearOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Normal
                    ' With Integer? the comparison is lifted. If the offset is Nothing, "= 0"
                    ' yields Nothing, which If treats as not True, so a missing value keeps the
                    ' field visible. Example: lookup unset gives visible, offset 0 gives hidden,
                    ' offset 2 gives visible.
                    If TransferedFrom_SchoolYearOffset = 0 Then
                        Return False
                    End If
            End Select
            Return True
        End Get
    End Property
    <VSEditor("", "TeacherFirstName", MaxLength:=30)>
    Public ReadOnly Property TransferedFrom_TeacherFirstName As String
        Get
            ' The design-mode placeholder is the column name in parentheses, so designers see
            ' which column a bound control shows.
            If Bootstrapper.IsDesignMode Then Return "(TeacherFirstName Value)"
            ' MaxLength in the attribute above is not enforced here; the getter passes the
            ' lookup's string through unchanged, including Nothing.
            Return TransferedFrom_TuitionApplicantLK?.TeacherFirstName
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_TeacherFirstName_Label As String
        Get
            Dim sReturn As String = ""
            If UserGetLabelDsc("TransferedFrom_TeacherFirstName", sReturn) = False Then
                sReturn = XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_TeacherFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_TeacherFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Normal
                    ' For String, VB's = treats Nothing and "" as equal, so in Normal mode an
                    ' unset lookup and an empty name both hide the field, unlike the nullable
                    ' numeric checks.
                    If TransferedFrom_TeacherFirstName = "" Then
                        Return False
                    End If
            End Select
            Return True
        End Get
    End Property
    <VSEditor("", "TeacherLastName", MaxLength:=30)>
    Public ReadOnly Property TransferedFrom_TeacherLastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TeacherLastName Value)"
            ' Same read path as the first name: Nothing when the lookup is unset, otherwise the
            ' lookup's value as is.
            Return TransferedFrom_TuitionApplicantLK?.TeacherLastName
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_TeacherLastName_Label As String
        Get
            Dim sReturn As String = ""
            If UserGetLabelDsc("TransferedFrom_TeacherLastName", sReturn) = False Then
                sReturn = XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_TeacherLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_TeacherLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Normal
                    ' The string rule applies again: Nothing or "" hides the last name in Normal
                    ' mode, while a whitespace-only name such as " " is not equal to "" and stays
                    ' visible.
                    If TransferedFrom_TeacherLastName = "" Then
                        Return False
                    End If
            End Select
            Return True
        End Get
    End Property
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public ReadOnly Property TransferedFrom_ActivityRateDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ActivityRateDsc Value)"
            ' The attribute declares MaxLength 500 for this description; the getter neither trims
            ' nor truncates what the lookup returns.
            Return TransferedFrom_TuitionApplicantLK?.ActivityRateDsc
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ActivityRateDsc_Label As String
        Get
            Dim sReturn As String = ""
            If UserGetLabelDsc("TransferedFrom_ActivityRateDsc", sReturn) = False Then
                ' Here the English default "Activity Rate" differs from the key "ActivityRateDsc",
                ' so the key is what the language table must contain to translate it.
                sReturn = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ActivityRateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ActivityRateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Normal
                    If TransferedFrom_ActivityRateDsc = "" Then
                        Return False
                    End If
            End Select
            Return True
        End Get
    End Property
    <VSEditor("tblActivityRate", "PupilDuration")>
    Public ReadOnly Property TransferedFrom_PupilDuration As Integer?
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Returns Nothing when the lookup is unset, which the visibility rule below treats
            ' differently from 0.
            Return TransferedFrom_TuitionApplicantLK?.PupilDuration
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_PupilDuration_Label As String
        Get
            Dim sReturn As String = ""
            If UserGetLabelDsc("TransferedFrom_PupilDuration", sReturn) = False Then
                sReturn = XperiosLanguage.GetLanguageString("PupilDuration", "Pupil Duration")
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_PupilDuration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_PupilDuration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Normal
                    ' Same lifted comparison as the offset: a Nothing duration stays visible in
                    ' Normal mode, and only a stored 0 hides it.
                    If TransferedFrom_PupilDuration = 0 Then
                        Return False
                    End If
            End Select
            Return True
        End Get
    End Property
    <VSEditor("tblActivityRate", "ContactTimeEquiv")>
    Public ReadOnly Property TransferedFrom_ContactTimeEquiv As Single?
        Get
            ' The integer 1 widens to a Single? of 1.0 for design mode.
            If Bootstrapper.IsDesignMode Then Return 1
            Return TransferedFrom_TuitionApplicantLK?.ContactTimeEquiv
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ContactTimeEquiv_Formatted As String
        Get
            Dim sReturn As String = ""
            If UserGetFormattedValue("TransferedFrom_ContactTimeEquiv", sReturn) = False Then
                ' No culture argument is passed, so String.Format uses the current thread culture
                ' rather than the UI culture used for the date. For example, 1.5 renders as "1.5"
                ' or "1,5" depending on that culture, and a Nothing value formats as an empty
                ' string.
                sReturn = String.Format("{0}", TransferedFrom_ContactTimeEquiv)
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ContactTimeEquiv_Label As String
        Get
            Dim sReturn As String = ""
            If UserGetLabelDsc("TransferedFrom_ContactTimeEquiv", sReturn) = False Then
                sReturn = XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ContactTimeEquiv_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ContactTimeEquiv")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Normal
                    ' Single? against 0 is also lifted: 0.0 hides the field in Normal mode,
                    ' Nothing keeps it visible, and any nonzero value such as 0.25 stays visible.
                    If TransferedFrom_ContactTimeEquiv = 0 Then
                        Return False
                    End If
            End Select
            Return True
        End Get
    End Property
    <VSEditor("tblActivityRate", "BandTimeEquivType")>
    Public ReadOnly Property TransferedFrom_BandTimeEquivType As Boolean?
        Get
            ' Design mode returns False so a check-box editor has a definite value.
            If Bootstrapper.IsDesignMode Then Return False
            Return TransferedFrom_TuitionApplicantLK?.BandTimeEquivType
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_BandTimeEquivType_Label As String
        Get
            Dim sReturn As String = ""
            If UserGetLabelDsc("TransferedFrom_BandTimeEquivType", sReturn) = False Then
                sReturn = XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_BandTimeEquivType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_BandTimeEquivType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            ' This view-mode Select has no cases, so once the hook does not return Hide the getter
            ' returns True in every mode, whether the flag is True, False or Nothing.
            Select Case ViewMode
            End Select
            Return True
        End Get
    End Property
    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
    Public ReadOnly Property TransferedFrom_ContactTimeBand1Pupils As Integer?
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Returns the lookup's band-1 pupil count, or Nothing when the lookup is unset.
            Return TransferedFrom_TuitionApplicantLK?.ContactTimeBand1Pupils
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ContactTimeBand1Pupils_Label As String
        Get
            Dim sReturn As String = ""
            If UserGetLabelDsc("TransferedFrom_ContactTimeBand1Pupils", sReturn) = False Then
                sReturn = XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Contact Time Band 1 Pupils")
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ContactTimeBand1Pupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ContactTimeBand1Pupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Normal
                    ' A pupil count of exactly 0 hides the field in Normal mode; Nothing keeps it
                    ' visible under the lifted comparison.
                    If TransferedFrom_ContactTimeBand1Pupils = 0 Then
                        Return False
                    End If
            End Select
            Return True
        End Get
    End Property
    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
    Public ReadOnly Property TransferedFrom_ContactTimeBand1Duration As Single?
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Read from the lookup, or Nothing when it is unset; design mode gives 1.0.
            Return TransferedFrom_TuitionApplicantLK?.ContactTimeBand1Duration
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ContactTimeBand1Duration_Formatted As String
        Get
            Dim sReturn As String = ""
            If UserGetFormattedValue("TransferedFrom_ContactTimeBand1Duration", sReturn) = False Then
                ' Formatted with the current thread culture; if the hook returns False and the
                ' value is Nothing, the result is "".
                sReturn = String.Format("{0}", TransferedFrom_ContactTimeBand1Duration)
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ContactTimeBand1Duration_Label As String
        Get
            Dim sReturn As String = ""
            If UserGetLabelDsc("TransferedFrom_ContactTimeBand1Duration", sReturn) = False Then
                sReturn = XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Contact Time Band 1 Duration")
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ContactTimeBand1Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ContactTimeBand1Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Normal
                    ' 0.0 hides the band-1 duration in Normal mode; a Nothing value does not.
                    If TransferedFrom_ContactTimeBand1Duration = 0 Then
                        Return False
                    End If
            End Select
            Return True
        End Get
    End Property
    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
    Public ReadOnly Property TransferedFrom_ContactTimeBand2Duration As Single?
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Band-2 duration follows the same read path, independent of band 1, so either can be
            ' set without the other.
            Return TransferedFrom_TuitionApplicantLK?.ContactTimeBand2Duration
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ContactTimeBand2Duration_Formatted As String
        Get
            Dim sReturn As String = ""
            If UserGetFormattedValue("TransferedFrom_ContactTimeBand2Duration", sReturn) = False Then
                ' Same formatting rule as band 1: current culture, and "" for a missing value.
                sReturn = String.Format("{0}", TransferedFrom_ContactTimeBand2Duration)
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ContactTimeBand2Duration_Label As String
        Get
            Dim sReturn As String = ""
            If UserGetLabelDsc("TransferedFrom_ContactTimeBand2Duration", sReturn) = False Then
                sReturn = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Contact Time Band 2 Duration")
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ContactTimeBand2Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ContactTimeBand2Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Normal
                    ' Hidden in Normal mode only for an actual 0.0, as with band 1.
                    If TransferedFrom_ContactTimeBand2Duration = 0 Then
                        Return False
                    End If
            End Select
            Return True
        End Get
    End Property
    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public ReadOnly Property TransferedFrom_ActivityDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ActivityDsc Value)"
            ' The attribute names a different table from the rate fields, but the value still
            ' comes from the same transferred-from lookup object.
            Return TransferedFrom_TuitionApplicantLK?.ActivityDsc
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ActivityDsc_Label As String
        Get
            Dim sReturn As String = ""
            If UserGetLabelDsc("TransferedFrom_ActivityDsc", sReturn) = False Then
                sReturn = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If
            Return sReturn
        End Get
    End Property
    <VSEditor("", "Area")>
    Public ReadOnly Property TransferedFrom_Area As Guid?
        Get
            ' Design mode returns a fixed parsed Guid, so bound controls get a non-null value
            ' without a lookup.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return TransferedFrom_TuitionApplicantLK?.Area
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Area_Label As String
        Get
            Dim sReturn As String = ""
            If UserGetLabelDsc("TransferedFrom_Area", sReturn) = False Then
                sReturn = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Normal
                    ' For Guid? the test is HasValue, not a comparison, so in Normal mode an unset
                    ' lookup or an empty Area hides the field.
                    If TransferedFrom_Area.HasValue = False Then
                        Return False
                    End If
            End Select
            Return True
        End Get
    End Property
    <VSEditor("", "RequestedArea")>
    Public ReadOnly Property TransferedFrom_RequestedArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Read from the same lookup as Area and independent of it; either may be present
            ' alone.
            Return TransferedFrom_TuitionApplicantLK?.RequestedArea
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_RequestedArea_Label As String
        Get
            Dim sReturn As String = ""
            If UserGetLabelDsc("TransferedFrom_RequestedArea", sReturn) = False Then
                sReturn = XperiosLanguage.GetLanguageString("RequestedArea", "Requested Area")
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_RequestedArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_RequestedArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Normal
                    ' Like Area, a missing requested area hides the field in Normal mode.
                    If TransferedFrom_RequestedArea.HasValue = False Then
                        Return False
                    End If
            End Select
            Return True
        End Get
    End Property
    <VSEditor("tblVATCode", "VATCodeRef", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(VATCodeRef Value)"
            ' Reads from a separate lookup, VATCode_VATCodeLK, so this value is Nothing whenever
            ' that lookup is unset, whatever the state of the transferred-from lookup.
            Return VATCode_VATCodeLK?.VATCodeRef
        End Get
    End Property
    Public ReadOnly Property VATCode_VATCodeRef_Label As String
        Get
            Dim sReturn As String = ""
            If UserGetLabelDsc("VATCode_VATCodeRef", sReturn) = False Then
                ' The hook key is the prefixed name "VATCode_VATCodeRef", while the language key
                ' is just "VATCodeRef".
                sReturn = XperiosLanguage.GetLanguageString("VATCodeRef", "VATCode Ref")
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property VATCode_VATCodeRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATCodeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Normal
                    ' The VB string rule applies: a Nothing or empty reference hides the field in
                    ' Normal mode.
                    If VATCode_VATCodeRef = "" Then
                        Return False
                    End If
            End Select
            Return True
        End Get
    End Property
    Public ReadOnly Property SchoolYear_Visible As Boolean
        Get
            ' Unlike every other flag here, this one consults neither the visibility hook nor
            ' ViewMode. It is False whenever PupilSchoolYear is Nothing or "" and True otherwise,
            ' in every mode.
            If Me.PupilSchoolYear = "" Then
                Return False
            End If
            Return True
        End Get
    End Property

End Class
