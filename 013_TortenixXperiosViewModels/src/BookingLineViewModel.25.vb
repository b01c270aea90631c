' Surfaces, as read-only properties of a booking line, fields taken from the record returned by
' TransferedFrom_TuitionApplicantLK. Each field is paired with companions that give its caption,
' its visibility and, for some, display text. Every value getter returns a fixed sample in design
' mode; otherwise it reads the lookup afresh and yields Nothing when no record is linked. The
' _Formatted, _Label and _Visible companions first call an override hook (UserGetFormattedValue,
' UserGetLabelDsc or UserCodeCheckVisibility) with the value property's NameOf name, and apply
' their built-in rule only when the hook does not take over. The built-in visibility rule depends
' on ViewMode: in mode 0 it hides empty or zero values, and in any other mode it shows them.
' Nothing here caches a result, so each read of a companion re-reads the value property and,
' through it, the lookup.
Imports System.ComponentModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy

Partial Public Class BookingLineViewModel

    ''' <summary>
    ''' (LookUp-Only) TuitionApplicant
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyValue")>
    Public ReadOnly Property TransferedFrom_SubsidyValue As Single?
        Get
            ' In design mode the getter returns the sample 1.0 before touching the lookup, so a
            ' designer surface can bind without any loaded booking; the literal is converted into
            ' the Single? return type.
            If Bootstrapper.IsDesignMode Then Return 1.0
            ' Taking the lookup into a local evaluates TransferedFrom_TuitionApplicantLK once, so
            ' the null test and the member read below see the same object.
            Dim mRef = TransferedFrom_TuitionApplicantLK
            ' With no linked record the result is Nothing rather than 0, which lets callers tell a
            ' missing record from a real zero subsidy.
            If mRef Is Nothing Then Return Nothing
            Return mRef.SubsidyValue
        End Get
    End Property

    ''' <summary>
    ''' Gives the subsidy value as text for display, letting a hook replace the default rendering.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_SubsidyValue_Formatted As String
        Get
            Dim res As String = ""
            ' The hook receives the value property's name and res; when it returns True, res is
            ' returned as it stands after the call and the default rendering below is skipped.
            If Not UserGetFormattedValue(NameOf(TransferedFrom_SubsidyValue), res) Then
                ' Default rendering uses the current culture's general Single format: 2.5 becomes
                ' "2.5" under an English culture or "2,5" under one with a comma separator, and a
                ' Nothing value becomes an empty string because String.Format writes null
                ' arguments as empty.
                res = String.Format("{0}", TransferedFrom_SubsidyValue)
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_SubsidyValue_Label As String
        Get
            Dim res As String = ""
            ' A label hook keyed by the same property name may supply the caption; otherwise the
            ' caption comes from the language table.
            If Not UserGetLabelDsc(NameOf(TransferedFrom_SubsidyValue), res) Then
                ' The language key is the bare column name SubsidyValue, not the TransferedFrom_
                ' property name, so any other caller asking for that key gets the same caption;
                ' "Subsidy Value" is passed alongside it.
                res = XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_SubsidyValue_Visible As Boolean
        Get
            ' The hook decides first: Hide and Show are final, and only Notspecified falls through
            ' to the built-in rule based on ViewMode and the value.
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_SubsidyValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode 0 is the only mode in which an empty value hides the field; every
                    ' other mode shows it regardless of content.
                    If ViewMode = 0 Then
                        ' The comparison is lifted over Single?: for 0 it is True and the field
                        ' hides, for 1.5 it is False and the field shows, and for Nothing it is
                        ' itself Nothing, which If treats as not true, so a missing value takes
                        ' the Else branch and the field stays visible.
                        If TransferedFrom_SubsidyValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any enum value other than the three handled ones hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' (LookUp-Only) TuitionApplicant
    ''' </summary>
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Public ReadOnly Property TransferedFrom_ActivityPlanDsc As String
        Get
            ' Design-mode sample text, returned before the lookup is read.
            If Bootstrapper.IsDesignMode Then Return "(ActivityPlanDsc Value)"
            Dim mRef = TransferedFrom_TuitionApplicantLK
            ' A missing record gives Nothing rather than an empty string; the visibility check
            ' below treats both alike.
            If mRef Is Nothing Then Return Nothing
            Return mRef.ActivityPlanDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ActivityPlanDsc_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_ActivityPlanDsc), res) Then
                ' The caption key ActivityPlanDsc is paired with "Activity Plan".
                res = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ActivityPlanDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_ActivityPlanDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' VB string equality treats Nothing as equal to "", so in mode 0 the field
                        ' hides both when no record is linked and when the description is blank; a
                        ' value of a single space still counts as content and shows.
                        If TransferedFrom_ActivityPlanDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("", "FirstName", MaxLength:=30)>
    Public ReadOnly Property TransferedFrom_FirstName As String
        Get
            ' Placeholder returned only in design mode.
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Dim mRef = TransferedFrom_TuitionApplicantLK
            ' No linked record yields Nothing, which the visibility rule below treats like an
            ' empty name.
            If mRef Is Nothing Then Return Nothing
            Return mRef.FirstName
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_FirstName_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_FirstName), res) Then
                res = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_FirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' The same empty-string rule as the activity plan field applies: Nothing
                        ' or "" hides the field in mode 0.
                        If TransferedFrom_FirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("", "LastName", MaxLength:=30)>
    Public ReadOnly Property TransferedFrom_LastName As String
        Get
            ' Design-mode sample, mirroring the first name getter.
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Dim mRef = TransferedFrom_TuitionApplicantLK
            If mRef Is Nothing Then Return Nothing
            ' This getter does not trim, so any surrounding whitespace held on the lookup reaches
            ' the binding and the visibility test.
            Return mRef.LastName
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_LastName_Label As String
        Get
            Dim res As String = ""
            ' The caption key LastName is paired with "Last Name".
            If Not UserGetLabelDsc(NameOf(TransferedFrom_LastName), res) Then
                res = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_LastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Nothing and "" both hide in mode 0; any other text shows.
                        If TransferedFrom_LastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' (LookUp-Only) TuitionApplicant
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property TransferedFrom_BlockAllCommunication As Boolean?
        Get
            ' Design mode shows the flag as False.
            If Bootstrapper.IsDesignMode Then Return False
            Dim mRef = TransferedFrom_TuitionApplicantLK
            ' No linked record gives Nothing, a third state distinct from True and False.
            If mRef Is Nothing Then Return Nothing
            Return mRef.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_BlockAllCommunication_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_BlockAllCommunication), res) Then
                res = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_BlockAllCommunication))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so under Notspecified the flag is always shown,
                    ' even when False or Nothing; only the hook's Hide or an unrecognised enum
                    ' value hides it.
                    If ViewMode = 0 Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' (LookUp-Only) TuitionApplicant
    ''' </summary>
    <VSEditor("tblContact", "VenueContactName", MaxLength:=100)>
    Public ReadOnly Property TransferedFrom_VenueContactName As String
        Get
            ' Design-mode sample text; its wording does not follow the property name, and only
            ' design surfaces see it.
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            Dim mRef = TransferedFrom_TuitionApplicantLK
            If mRef Is Nothing Then Return Nothing
            Return mRef.VenueContactName
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_VenueContactName_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_VenueContactName), res) Then
                ' The caption key VenueContactName carries "Venue Contact Name" as its companion
                ' text.
                res = XperiosLanguage.GetLanguageString("VenueContactName", "Venue Contact Name")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_VenueContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_VenueContactName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Mode 0 hides the field when the contact name is Nothing or ""; in other
                        ' modes it shows even when blank.
                        If TransferedFrom_VenueContactName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' (LookUp-Only) TuitionApplicant
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property TransferedFrom_ServiceTypeCategory As Byte
        Get
            ' Design-mode sample category 1.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim mRef = TransferedFrom_TuitionApplicantLK
            ' The property is a plain Byte, so Return Nothing yields 0; a missing record therefore
            ' reads exactly like category 0.
            If mRef Is Nothing Then Return Nothing
            Return mRef.ServiceTypeCategory
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ServiceTypeCategory_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_ServiceTypeCategory), res) Then
                res = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_ServiceTypeCategory))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so under Notspecified the category is shown in
                    ' every mode; since a missing record reads as 0, an empty/zero test could not
                    ' tell the two apart anyway.
                    If ViewMode = 0 Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' (LookUp-Only) TuitionApplicant
    ''' </summary>
    <VSEditor("", "DOB")>
    Public ReadOnly Property TransferedFrom_DOB As Date?
        Get
            ' The design-mode sample date is parsed by CDate from text at run time.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim mRef = TransferedFrom_TuitionApplicantLK
            ' A missing record gives Nothing, which the formatted and visibility companions detect
            ' through HasValue.
            If mRef Is Nothing Then Return Nothing
            Return mRef.DOB
        End Get
    End Property

    ''' <summary>
    ''' Date text for display; it stays empty when there is no date and no hook has supplied text.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_DOB_Formatted As String
        Get
            Dim res As String = ""
            If Not UserGetFormattedValue(NameOf(TransferedFrom_DOB), res) Then
                ' Only a date with a value is formatted; without one, res stays "" as initialised.
                If TransferedFrom_DOB.HasValue Then
                    ' Formats with the UI culture and a two-digit year: 5 March 2007 becomes
                    ' "05-Mar-07" under an English UI culture, and the month abbreviation follows
                    ' the UI language elsewhere.
                    res = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_DOB)
                End If
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_DOB_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_DOB), res) Then
                ' The key and the companion text are both "DOB".
                res = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_DOB))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Here emptiness is tested with HasValue, so in mode 0 a missing date
                        ' hides the field while any actual date shows it.
                        If Not TransferedFrom_DOB.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' (LookUp-Only) TuitionApplicant
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property TransferedFrom_SchoolYearOffset As Integer?
        Get
            ' Design-mode sample offset 1.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim mRef = TransferedFrom_TuitionApplicantLK
            If mRef Is Nothing Then Return Nothing
            ' Passes through the nullable offset from the lookup, Nothing included.
            Return mRef.SchoolYearOffset
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_SchoolYearOffset_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_SchoolYearOffset), res) Then
                res = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_SchoolYearOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_SchoolYearOffset))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' In mode 0 an offset of 0 hides the field, while 2 or -1 shows it; a
                        ' Nothing offset makes the comparison Nothing, so the Else branch keeps
                        ' the field visible.
                        If TransferedFrom_SchoolYearOffset = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("", "TeacherFirstName", MaxLength:=30)>
    Public ReadOnly Property TransferedFrom_TeacherFirstName As String
        Get
            ' Design-mode sample, returned before the lookup is read.
            If Bootstrapper.IsDesignMode Then Return "(TeacherFirstName Value)"
            Dim mRef = TransferedFrom_TuitionApplicantLK
            ' Nothing when no record is linked; the visibility rule treats this as empty.
            If mRef Is Nothing Then Return Nothing
            Return mRef.TeacherFirstName
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_TeacherFirstName_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_TeacherFirstName), res) Then
                ' The caption key TeacherFirstName is paired with "Teacher First Name".
                res = XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_TeacherFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_TeacherFirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Nothing or "" hides the field in mode 0.
                        If TransferedFrom_TeacherFirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("", "TeacherLastName", MaxLength:=30)>
    Public ReadOnly Property TransferedFrom_TeacherLastName As String
        Get
            ' Design-mode sample.
            If Bootstrapper.IsDesignMode Then Return "(TeacherLastName Value)"
            Dim mRef = TransferedFrom_TuitionApplicantLK
            If mRef Is Nothing Then Return Nothing
            ' Read fresh from the lookup on every call, including each time the visibility getter
            ' asks.
            Return mRef.TeacherLastName
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_TeacherLastName_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_TeacherLastName), res) Then
                res = XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_TeacherLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_TeacherLastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' In mode 0, Nothing or "" hides the field; in other modes it shows even
                        ' when blank.
                        If TransferedFrom_TeacherLastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' (LookUp-Only) TuitionApplicant
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public ReadOnly Property TransferedFrom_ActivityRateDsc As String
        Get
            ' Design-mode sample text.
            If Bootstrapper.IsDesignMode Then Return "(ActivityRateDsc Value)"
            Dim mRef = TransferedFrom_TuitionApplicantLK
            If mRef Is Nothing Then Return Nothing
            ' Passed through as held on the lookup record.
            Return mRef.ActivityRateDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ActivityRateDsc_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_ActivityRateDsc), res) Then
                ' The key ActivityRateDsc is paired with "Activity Rate".
                res = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ActivityRateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_ActivityRateDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Mode 0 hides a rate description that is Nothing or empty.
                        If TransferedFrom_ActivityRateDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' (LookUp-Only) TuitionApplicant
    ''' </summary>
    <VSEditor("tblActivityRate", "PupilDuration")>
    Public ReadOnly Property TransferedFrom_PupilDuration As Integer?
        Get
            ' Design-mode sample duration 1.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim mRef = TransferedFrom_TuitionApplicantLK
            If mRef Is Nothing Then Return Nothing
            ' Nothing when no record is linked, otherwise the lookup's nullable duration.
            Return mRef.PupilDuration
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_PupilDuration_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_PupilDuration), res) Then
                res = XperiosLanguage.GetLanguageString("PupilDuration", "Pupil Duration")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_PupilDuration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_PupilDuration))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Mode 0 hides a duration of exactly 0 and shows 45; Nothing also shows,
                        ' because the lifted comparison is not true.
                        If TransferedFrom_PupilDuration = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' (LookUp-Only) TuitionApplicant
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeEquiv")>
    Public ReadOnly Property TransferedFrom_ContactTimeEquiv As Single?
        Get
            ' Design-mode sample 1.0F, already a Single, returned before the lookup is read.
            If Bootstrapper.IsDesignMode Then Return 1.0F
            Dim mRef = TransferedFrom_TuitionApplicantLK
            If mRef Is Nothing Then Return Nothing
            Return mRef.ContactTimeEquiv
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ContactTimeEquiv_Formatted As String
        Get
            Dim res As String = ""
            If Not UserGetFormattedValue(NameOf(TransferedFrom_ContactTimeEquiv), res) Then
                ' Fallback text: 0.75 renders as "0.75" or "0,75" depending on the current
                ' culture's decimal separator, and Nothing renders as "".
                res = String.Format("{0}", TransferedFrom_ContactTimeEquiv)
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ContactTimeEquiv_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_ContactTimeEquiv), res) Then
                ' The caption key ContactTimeEquiv is paired with "Contact Time Equiv".
                res = XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ContactTimeEquiv_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_ContactTimeEquiv))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Under mode 0 a value of 0 hides the field; the test is exact equality,
                        ' so only a true zero hides and 0.0001 shows.
                        If TransferedFrom_ContactTimeEquiv = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' (LookUp-Only) TuitionApplicant
    ''' </summary>
    <VSEditor("tblActivityRate", "BandTimeEquivType")>
    Public ReadOnly Property TransferedFrom_BandTimeEquivType As Boolean?
        Get
            ' Design-mode sample False.
            If Bootstrapper.IsDesignMode Then Return False
            Dim mRef = TransferedFrom_TuitionApplicantLK
            If mRef Is Nothing Then Return Nothing
            ' Nothing when no record is linked, otherwise the lookup's flag.
            Return mRef.BandTimeEquivType
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_BandTimeEquivType_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_BandTimeEquivType), res) Then
                res = XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_BandTimeEquivType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_BandTimeEquivType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with the communication flag, both branches return True, so False and
                    ' Nothing values stay visible unless the hook hides them.
                    If ViewMode = 0 Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' (LookUp-Only) TuitionApplicant
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
    Public ReadOnly Property TransferedFrom_ContactTimeBand1Pupils As Integer?
        Get
            ' Design-mode sample count 1.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim mRef = TransferedFrom_TuitionApplicantLK
            If mRef Is Nothing Then Return Nothing
            Return mRef.ContactTimeBand1Pupils
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ContactTimeBand1Pupils_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_ContactTimeBand1Pupils), res) Then
                res = XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Contact Time Band 1 Pupils")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ContactTimeBand1Pupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_ContactTimeBand1Pupils))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Mode 0 hides a count of 0 and shows 3; a Nothing count shows, because
                        ' the lifted comparison yields Nothing.
                        If TransferedFrom_ContactTimeBand1Pupils = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' (LookUp-Only) TuitionApplicant
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
    Public ReadOnly Property TransferedFrom_ContactTimeBand1Duration As Single?
        Get
            ' Design-mode sample 1.0F.
            If Bootstrapper.IsDesignMode Then Return 1.0F
            Dim mRef = TransferedFrom_TuitionApplicantLK
            If mRef Is Nothing Then Return Nothing
            Return mRef.ContactTimeBand1Duration
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ContactTimeBand1Duration_Formatted As String
        Get
            Dim res As String = ""
            If Not UserGetFormattedValue(NameOf(TransferedFrom_ContactTimeBand1Duration), res) Then
                ' Default rendering: 1.5 gives "1.5" or "1,5" depending on culture, and Nothing
                ' gives "".
                res = String.Format("{0}", TransferedFrom_ContactTimeBand1Duration)
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ContactTimeBand1Duration_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_ContactTimeBand1Duration), res) Then
                ' The caption key ContactTimeBand1Duration is paired with "Contact Time Band 1
                ' Duration".
                res = XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Contact Time Band 1 Duration")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ContactTimeBand1Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_ContactTimeBand1Duration))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' An exact 0 hides the field in mode 0; a missing value and any non-zero
                        ' duration show.
                        If TransferedFrom_ContactTimeBand1Duration = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' (LookUp-Only) TuitionApplicant
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
    Public ReadOnly Property TransferedFrom_ContactTimeBand2Duration As Single?
        Get
            ' Design-mode sample 1.0F.
            If Bootstrapper.IsDesignMode Then Return 1.0F
            Dim mRef = TransferedFrom_TuitionApplicantLK
            If mRef Is Nothing Then Return Nothing
            ' Nothing when no record is linked, otherwise the second band's duration from the
            ' lookup.
            Return mRef.ContactTimeBand2Duration
        End Get
    End Property

    ''' <summary>
    ''' Display text for the second band duration, built the same way as the first band's.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ContactTimeBand2Duration_Formatted As String
        Get
            Dim res As String = ""
            ' When the hook returns True, res is returned as it stands after the call; otherwise
            ' the default rendering follows.
            If Not UserGetFormattedValue(NameOf(TransferedFrom_ContactTimeBand2Duration), res) Then
                ' Nothing becomes ""; 2.25 becomes "2.25" under a culture whose decimal separator
                ' is a dot.
                res = String.Format("{0}", TransferedFrom_ContactTimeBand2Duration)
            End If
            Return res
        End Get
    End Property

End Class
