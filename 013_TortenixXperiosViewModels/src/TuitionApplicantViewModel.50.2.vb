' Exposes read-only display copies of fields taken from the record held in
' TransferedFrom_TuitionApplicantLK, as one part of the partial TuitionApplicantViewModel. Most
' fields come as a group of properties that a view binds to by name: the value, a _Label caption
' and a _Visible flag, with DOB also having a _Formatted text. Values are read through the
' null-conditional operator, so when no linked record is present they yield Nothing, or 0 for the
' Byte category, instead of throwing. In design mode, fixed placeholder values are returned
' instead. Captions and visibility first ask the user hooks UserGetLabelDsc and
' UserCodeCheckVisibility, keyed by the full property name as a string, so those keys must be
' renamed together with the properties.
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core.VSEditor
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports System.ComponentModel
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.XperiosLanguage
Imports System.Data.Common
Imports Tortenix.Core
Imports System.Text.Json

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel


#Region "Transfered From Tuition (LK) Pupil Properties"
    ''' <summary>
    ''' The value is read straight from the linked record on every get and is not cached, so it
    ''' always reflects whatever record TransferedFrom_TuitionApplicantLK holds at that moment.
    ''' </summary>
    <VSEditor("", "LastName", MaxLength:=30)>
    Public ReadOnly Property TransferedFrom_LastName As String
        Get
            ' The design-mode check runs before the linked record is touched, so a designer shows
            ' placeholder text without needing any loaded data.
            If Bootstrapper.IsDesignMode = True Then Return "(LastName Value)"
            Return TransferedFrom_TuitionApplicantLK?.LastName
        End Get
    End Property

    ''' <summary>
    ''' The caption is looked up in two steps. The user hook is asked first, keyed by the full
    ''' property name. Only when it returns False is the language string fetched, using the bare
    ''' field name with the English caption as the second argument. Renaming the property without
    ''' changing this key silently drops any user override.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_LastName_Label As String
        Get
            ' Initialised before it is handed to the hook, which may fill it. When the hook
            ' returns False, the language lookup overwrites it whatever it holds.
            Dim dsc As String = ""
            If UserGetLabelDsc("TransferedFrom_LastName", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return dsc
        End Get
    End Property


    ''' <summary>
    ''' Visibility has three cases. The user hook can force hide or force show. In Automatic mode
    ''' the field hides only in the Details view when it has no text, and stays visible in every
    ''' other view mode.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_LastName")
                Case CheckVisibilityEnum.MustHide
                    Return False
                Case CheckVisibilityEnum.MustShow
                    Return True
                Case CheckVisibilityEnum.Automatic
                    If ViewMode = ViewModeEnum.Details Then
                        ' VB string equality treats Nothing as equal to "". So a missing linked
                        ' record and a blank last name both hide the field here, while a name of
                        ' "Smith" keeps it visible.
                        If TransferedFrom_LastName = "" Then Return False
                    End If
                    Return True
            End Select
            ' Reached only when the hook returns a value outside the three handled cases; the
            ' field is then hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable so that a missing linked record surfaces as Nothing rather than False; the design
    ''' placeholder is False.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property TransferedFrom_BlockAllCommunication As Boolean?
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return TransferedFrom_TuitionApplicantLK?.BlockAllCommunication
        End Get
    End Property

    ''' <summary>
    ''' Same two-step caption lookup, with the user hook keyed by the full property name and the
    ''' language fallback keyed by BlockAllCommunication.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_BlockAllCommunication_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("TransferedFrom_BlockAllCommunication", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return dsc
        End Get
    End Property


    Public ReadOnly Property TransferedFrom_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_BlockAllCommunication")
                Case CheckVisibilityEnum.MustHide
                    Return False
                Case CheckVisibilityEnum.MustShow
                    Return True
                Case CheckVisibilityEnum.Automatic
                    ' Automatic mode has no emptiness test for this field. It therefore shows in
                    ' every view mode, including Details when the value is Nothing.
                    If ViewMode = ViewModeEnum.Details Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Declared against tblContact, with MaxLength 100. The getter itself applies no length rule
    ''' and passes the linked value through unchanged.
    ''' </summary>
    <VSEditor("tblContact", "VenueContactName", MaxLength:=100)>
    Public ReadOnly Property TransferedFrom_VenueContactName As String
        Get
            ' The designer placeholder text reads ContactName rather than the property name; only
            ' design mode ever returns it.
            If Bootstrapper.IsDesignMode = True Then Return "(ContactName Value)"
            Return TransferedFrom_TuitionApplicantLK?.VenueContactName
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_VenueContactName_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("TransferedFrom_VenueContactName", dsc) = False Then
                ' The fallback caption key is VenueContactName, without the TransferedFrom_
                ' prefix, so it can be shared with a non-transferred field of the same name.
                dsc = XperiosLanguage.GetLanguageString("VenueContactName", "Venue Contact Name")
            End If
            Return dsc
        End Get
    End Property


    Public ReadOnly Property TransferedFrom_VenueContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_VenueContactName")
                Case CheckVisibilityEnum.MustHide
                    Return False
                Case CheckVisibilityEnum.MustShow
                    Return True
                Case CheckVisibilityEnum.Automatic
                    If ViewMode = ViewModeEnum.Details Then
                        If TransferedFrom_VenueContactName = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other numeric fields this one is a non-nullable Byte, so it can never report "no
    ''' value" to the view.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property TransferedFrom_ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' Wrapping the ?. access in parentheses produces a Byte? that GetValueOrDefault
            ' collapses. If the linked record is Nothing, or its category is null, the result is
            ' 0. A stored 3 comes back as 3.
            Return (TransferedFrom_TuitionApplicantLK?.ServiceTypeCategory).GetValueOrDefault()
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ServiceTypeCategory_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("TransferedFrom_ServiceTypeCategory", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return dsc
        End Get
    End Property


    Public ReadOnly Property TransferedFrom_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ServiceTypeCategory")
                Case CheckVisibilityEnum.MustHide
                    Return False
                Case CheckVisibilityEnum.MustShow
                    Return True
                Case CheckVisibilityEnum.Automatic
                    ' No zero test here. A category of 0, including one produced by a missing
                    ' record, still shows in Details under Automatic mode.
                    If ViewMode = ViewModeEnum.Details Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "DOB")>
    Public ReadOnly Property TransferedFrom_DOB As Date?
        Get
            ' The design placeholder relies on VB's implicit string-to-Date conversion to produce
            ' a Date? value.
            If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
            Return TransferedFrom_TuitionApplicantLK?.DOB
        End Get
    End Property

    ''' <summary>
    ''' Display text for the date. The user hook UserGetFormattedValue may supply it. Otherwise a
    ''' present date is formatted, and a missing date leaves the empty string.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_DOB_Formatted As String
        Get
            Dim str As String = ""
            If UserGetFormattedValue("TransferedFrom_DOB", str) = False Then
                If TransferedFrom_DOB.HasValue Then
                    ' The format is day, abbreviated month and two-digit year, using the current
                    ' UI culture for the month name. For example, 5 March 2007 becomes 05-Mar-07
                    ' under an English UI culture. Boxing the nullable passes its underlying Date
                    ' to the formatter.
                    str = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_DOB)
                End If
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_DOB_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("TransferedFrom_DOB", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return dsc
        End Get
    End Property


    ''' <summary>
    ''' Visibility is keyed by TransferedFrom_DOB, not by the _Formatted name, so one hook decision
    ''' covers both the raw and the formatted date.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_DOB")
                Case CheckVisibilityEnum.MustHide
                    Return False
                Case CheckVisibilityEnum.MustShow
                    Return True
                Case CheckVisibilityEnum.Automatic
                    If ViewMode = ViewModeEnum.Details Then
                        ' HasValue is tested rather than any particular date, so only a missing
                        ' date hides the field in Details.
                        If TransferedFrom_DOB.HasValue = False Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Integer so that "no linked record" (Nothing) is distinct from a stored 0. The
    ''' visibility rule below treats these two cases differently.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property TransferedFrom_SchoolYearOffset As Integer?
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return TransferedFrom_TuitionApplicantLK?.SchoolYearOffset
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_SchoolYearOffset_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("TransferedFrom_SchoolYearOffset", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            End If
            Return dsc
        End Get
    End Property


    Public ReadOnly Property TransferedFrom_SchoolYearOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_SchoolYearOffset")
                Case CheckVisibilityEnum.MustHide
                    Return False
                Case CheckVisibilityEnum.MustShow
                    Return True
                Case CheckVisibilityEnum.Automatic
                    If ViewMode = ViewModeEnum.Details Then
                        ' Comparing an Integer? to 0 yields Nothing when it has no value, and If
                        ' treats that as False. So in Details an offset of Nothing stays visible,
                        ' 0 hides the field, and 2 keeps it visible.
                        If TransferedFrom_SchoolYearOffset = 0 Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Teacher name fields follow the string pattern, where Nothing and "" both count as empty for
    ''' visibility.
    ''' </summary>
    <VSEditor("", "TeacherFirstName", MaxLength:=30)>
    Public ReadOnly Property TransferedFrom_TeacherFirstName As String
        Get
            ' The placeholder text appears only in design mode; at run time the value comes from
            ' the linked record.
            If Bootstrapper.IsDesignMode = True Then Return "(TeacherFirstName Value)"
            Return TransferedFrom_TuitionApplicantLK?.TeacherFirstName
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_TeacherFirstName_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("TransferedFrom_TeacherFirstName", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
            End If
            Return dsc
        End Get
    End Property


    Public ReadOnly Property TransferedFrom_TeacherFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_TeacherFirstName")
                Case CheckVisibilityEnum.MustHide
                    Return False
                Case CheckVisibilityEnum.MustShow
                    Return True
                Case CheckVisibilityEnum.Automatic
                    If ViewMode = ViewModeEnum.Details Then
                        ' As with the last name, a Nothing value compares equal to "" and hides
                        ' the field in Details.
                        If TransferedFrom_TeacherFirstName = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "TeacherLastName", MaxLength:=30)>
    Public ReadOnly Property TransferedFrom_TeacherLastName As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(TeacherLastName Value)"
            ' Null-conditional read; a missing linked record yields Nothing rather than an
            ' exception.
            Return TransferedFrom_TuitionApplicantLK?.TeacherLastName
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_TeacherLastName_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("TransferedFrom_TeacherLastName", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
            End If
            Return dsc
        End Get
    End Property


    Public ReadOnly Property TransferedFrom_TeacherLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_TeacherLastName")
                Case CheckVisibilityEnum.MustHide
                    Return False
                Case CheckVisibilityEnum.MustShow
                    Return True
                Case CheckVisibilityEnum.Automatic
                    If ViewMode = ViewModeEnum.Details Then
                        If TransferedFrom_TeacherLastName = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The longest declared length in this group (500). The getter does not truncate, so any length
    ''' limit is left to whatever reads the attribute.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public ReadOnly Property TransferedFrom_ActivityRateDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(ActivityRateDsc Value)"
            Return TransferedFrom_TuitionApplicantLK?.ActivityRateDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ActivityRateDsc_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("TransferedFrom_ActivityRateDsc", dsc) = False Then
                ' The fallback caption is Activity Rate, so the label drops the Dsc suffix that
                ' the key carries.
                dsc = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            End If
            Return dsc
        End Get
    End Property


    Public ReadOnly Property TransferedFrom_ActivityRateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ActivityRateDsc")
                Case CheckVisibilityEnum.MustHide
                    Return False
                Case CheckVisibilityEnum.MustShow
                    Return True
                Case CheckVisibilityEnum.Automatic
                    If ViewMode = ViewModeEnum.Details Then
                        ' A blank or missing rate description hides the field in Details, by the
                        ' same Nothing-equals-"" comparison.
                        If TransferedFrom_ActivityRateDsc = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The nullable duration follows the same Details rule as the school year offset: Nothing stays
    ''' visible, 0 hides.
    ''' </summary>
    <VSEditor("tblActivityRate", "PupilDuration")>
    Public ReadOnly Property TransferedFrom_PupilDuration As Integer?
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return TransferedFrom_TuitionApplicantLK?.PupilDuration
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_PupilDuration_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("TransferedFrom_PupilDuration", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("PupilDuration", "Pupil Duration")
            End If
            Return dsc
        End Get
    End Property


    Public ReadOnly Property TransferedFrom_PupilDuration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_PupilDuration")
                Case CheckVisibilityEnum.MustHide
                    Return False
                Case CheckVisibilityEnum.MustShow
                    Return True
                Case CheckVisibilityEnum.Automatic
                    If ViewMode = ViewModeEnum.Details Then
                        ' For example, a duration of 45 shows, 0 hides, and Nothing (no linked
                        ' record) shows in Details.
                        If TransferedFrom_PupilDuration = 0 Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same nullable Integer pattern, with a design placeholder of 1 so the field is visible in the
    ''' designer.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeEquiv")>
    Public ReadOnly Property TransferedFrom_ContactTimeEquiv As Integer?
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return TransferedFrom_TuitionApplicantLK?.ContactTimeEquiv
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ContactTimeEquiv_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("TransferedFrom_ContactTimeEquiv", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ContactTimeEquiv_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ContactTimeEquiv")
                Case CheckVisibilityEnum.MustHide
                    Return False
                Case CheckVisibilityEnum.MustShow
                    Return True
                Case CheckVisibilityEnum.Automatic
                    If ViewMode = ViewModeEnum.Details Then
                        ' Zero hides; a value with no HasValue gives a Nothing comparison result,
                        ' so the field stays visible.
                        If TransferedFrom_ContactTimeEquiv = 0 Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Boolean, so three states reach the view: True, False, or Nothing when there is no
    ''' linked record.
    ''' </summary>
    <VSEditor("tblActivityRate", "BandTimeEquivType")>
    Public ReadOnly Property TransferedFrom_BandTimeEquivType As Boolean?
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return TransferedFrom_TuitionApplicantLK?.BandTimeEquivType
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_BandTimeEquivType_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("TransferedFrom_BandTimeEquivType", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_BandTimeEquivType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_BandTimeEquivType")
                Case CheckVisibilityEnum.MustHide
                    Return False
                Case CheckVisibilityEnum.MustShow
                    Return True
                Case CheckVisibilityEnum.Automatic
                    ' No emptiness test, so this flag shows in every view mode under Automatic,
                    ' whatever its value.
                    If ViewMode = ViewModeEnum.Details Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The contact-time band fields all repeat one pattern: a nullable value, a language-backed
    ''' caption, and a Details rule that hides only an explicit 0.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
    Public ReadOnly Property TransferedFrom_ContactTimeBand1Pupils As Integer?
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return TransferedFrom_TuitionApplicantLK?.ContactTimeBand1Pupils
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ContactTimeBand1Pupils_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("TransferedFrom_ContactTimeBand1Pupils", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Contact Time Band 1Pupils")
            End If
            Return dsc
        End Get
    End Property


    Public ReadOnly Property TransferedFrom_ContactTimeBand1Pupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ContactTimeBand1Pupils")
                Case CheckVisibilityEnum.MustHide
                    Return False
                Case CheckVisibilityEnum.MustShow
                    Return True
                Case CheckVisibilityEnum.Automatic
                    If ViewMode = ViewModeEnum.Details Then
                        ' A null pupil count does not hide the field; only a stored 0 does.
                        If TransferedFrom_ContactTimeBand1Pupils = 0 Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The design placeholder of 1 is non-zero, so the field stays visible in a designer previewing
    ''' Details mode.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
    Public ReadOnly Property TransferedFrom_ContactTimeBand1Duration As Integer?
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return TransferedFrom_TuitionApplicantLK?.ContactTimeBand1Duration
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ContactTimeBand1Duration_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("TransferedFrom_ContactTimeBand1Duration", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Contact Time Band 1Duration")
            End If
            Return dsc
        End Get
    End Property


    Public ReadOnly Property TransferedFrom_ContactTimeBand1Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ContactTimeBand1Duration")
                Case CheckVisibilityEnum.MustHide
                    Return False
                Case CheckVisibilityEnum.MustShow
                    Return True
                Case CheckVisibilityEnum.Automatic
                    If ViewMode = ViewModeEnum.Details Then
                        ' Same comparison semantics: 0 hides, while Nothing or any non-zero
                        ' duration shows.
                        If TransferedFrom_ContactTimeBand1Duration = 0 Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The band 2 duration mirrors band 1, reading its own column from the linked record.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
    Public ReadOnly Property TransferedFrom_ContactTimeBand2Duration As Integer?
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return TransferedFrom_TuitionApplicantLK?.ContactTimeBand2Duration
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ContactTimeBand2Duration_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("TransferedFrom_ContactTimeBand2Duration", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Contact Time Band 2Duration")
            End If
            Return dsc
        End Get
    End Property


    Public ReadOnly Property TransferedFrom_ContactTimeBand2Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ContactTimeBand2Duration")
                Case CheckVisibilityEnum.MustHide
                    Return False
                Case CheckVisibilityEnum.MustShow
                    Return True
                Case CheckVisibilityEnum.Automatic
                    If ViewMode = ViewModeEnum.Details Then
                        ' As for band 1, a missing linked record leaves this field visible in
                        ' Details, while a stored 0 hides it.
                        If TransferedFrom_ContactTimeBand2Duration = 0 Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' An activity description up to 100 characters long, passed through unchanged from the linked
    ''' record.
    ''' </summary>
    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public ReadOnly Property TransferedFrom_ActivityDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(ActivityDsc Value)"
            ' Null-conditional read like the others; Nothing when no linked record is set.
            Return TransferedFrom_TuitionApplicantLK?.ActivityDsc
        End Get
    End Property

    ''' <summary>
    ''' The caption defaults to Activity rather than the key text, unless the user hook supplies one
    ''' under TransferedFrom_ActivityDsc.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ActivityDsc_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("TransferedFrom_ActivityDsc", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If
            Return dsc
        End Get
    End Property

#End Region

End Class
