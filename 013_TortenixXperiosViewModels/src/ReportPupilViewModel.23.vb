' Exposes fields of the linked tuition applicant record as read-only view-model properties, each
' with companion _Label and _Visible properties and, for numbers and dates, a _Formatted one. Each
' value getter returns a fixed placeholder while Bootstrapper.IsDesignMode is set. Otherwise it
' reads TuitionApplicant_TuitionApplicantLK through a null-conditional access, so a missing link
' gives Nothing rather than an exception. Labels and formatted text first ask UserGetLabelDsc or
' UserGetFormattedValue for an override and fall back to a localized default or plain formatting.
' Visibility starts from UserCodeCheckVisibility and, for most fields, hides empty values only
' when ViewMode is View.
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports System.Xml.Serialization
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class ReportPupilViewModel

    ''' <summary>
    ''' For VAT code, an unspecified visibility setting shows the field whatever the ViewMode or
    ''' value. Only an explicit Hide, or an enum value outside the three handled members, hides it.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_VATCode_Visible As Boolean
        Get
            ' The lookup key is the same "TuitionApplicant_<Field>" string used by the label and
            ' formatting lookups for that field. Renaming one without the others splits the
            ' override settings for a single field.
            Select Case UserCodeCheckVisibility("TuitionApplicant_VATCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                ' Any CheckVisibilityEnum member not listed above hides the field. A new member
                ' added to the enum stays hidden until a case is written for it here and in every
                ' sibling property.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute pairs this property with a table name, a column name and a maximum length of
    ''' 50. It adds no check of its own to this read-only getter.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
    Public ReadOnly Property TuitionApplicant_RemissionDsc As String
        Get
            ' In design mode no record is loaded, so a bracketed placeholder gives the designer
            ' visible sample text in place of real data.
            If Bootstrapper.IsDesignMode Then
                Return "(RemissionDsc Value)"
            Else
                ' The null-conditional access returns Nothing when no linked applicant is loaded,
                ' so callers must accept a Nothing description.
                Return TuitionApplicant_TuitionApplicantLK?.RemissionDsc
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_RemissionDsc_Label As String
        Get
            ' The empty string is the starting value the override lookup sees, and it is what is
            ' returned only if the lookup reports success without setting it.
            Dim result As String = ""
            ' A user-specific label wins when UserGetLabelDsc returns True. Only on False is the
            ' localized default used.
            If Not UserGetLabelDsc("TuitionApplicant_RemissionDsc", result) Then
                ' The first argument is the language key and the second the English fallback text.
                ' Changing the key breaks existing translations for this label.
                result = XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_RemissionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_RemissionDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Only View mode hides an empty description. In any other ViewMode the field
                    ' stays visible even when it has no value.
                    If ViewMode = ViewModeEnum.View Then
                        ' In Visual Basic, comparing a Nothing string with "" by "=" yields True.
                        ' So a missing linked record hides this field in View mode just as an
                        ' empty description does.
                        If TuitionApplicant_RemissionDsc = "" Then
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

    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
    Public ReadOnly Property TuitionApplicant_RemissionType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RemissionType Value)"
            Else
                ' A one-character code (MaxLength 1). As with the description, a missing link
                ' yields Nothing.
                Return TuitionApplicant_TuitionApplicantLK?.RemissionType
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_RemissionType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_RemissionType", result) Then
                result = XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_RemissionType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_RemissionType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Nothing and "" both count as empty here. Any non-empty code, even a
                        ' single space, keeps the field visible in View mode.
                        If TuitionApplicant_RemissionType = "" Then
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

    <VSEditor("tblRemission", "RemissionValue")>
    Public ReadOnly Property TuitionApplicant_RemissionValue As Single?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows 1.0, a non-zero value, so the zero-hiding rule below does not
                ' hide the field in the designer.
                Return 1.0F
            Else
                ' The result is a nullable Single. It is Nothing both when the link is missing and
                ' when the record holds no value.
                Return TuitionApplicant_TuitionApplicantLK?.RemissionValue
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_RemissionValue_Formatted As String
        Get
            Dim result As String = ""
            ' A formatting override from UserGetFormattedValue takes precedence over the default
            ' text below.
            If Not UserGetFormattedValue("TuitionApplicant_RemissionValue", result) Then
                ' Composite formatting with no format specifier uses the current culture's general
                ' format, so 12.5 gives "12.5" or "12,5" depending on culture. A Nothing value
                ' formats as an empty string.
                result = String.Format("{0}", TuitionApplicant_RemissionValue)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_RemissionValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_RemissionValue", result) Then
                result = XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_RemissionValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_RemissionValue")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Comparing a Nothing Single? with 0 yields Nothing, which If treats as
                        ' not true. A missing value therefore falls to Else and stays visible;
                        ' only an actual 0 is hidden in View mode.
                        If TuitionApplicant_RemissionValue = 0 Then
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
    ''' Subsidy fields mirror the remission fields: a 50-character description, a one-character type
    ''' and a nullable Single value.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyDsc", MaxLength:=50)>
    Public ReadOnly Property TuitionApplicant_SubsidyDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SubsidyDsc Value)"
            Else
                ' Nothing is returned when no linked applicant is loaded.
                Return TuitionApplicant_TuitionApplicantLK?.SubsidyDsc
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_SubsidyDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_SubsidyDsc", result) Then
                ' Default label key "SubsidyDsc" with English fallback "Subsidy"; an override from
                ' UserGetLabelDsc replaces both.
                result = XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_SubsidyDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_SubsidyDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Empty or Nothing descriptions are hidden only in View mode.
                        If TuitionApplicant_SubsidyDsc = "" Then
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

    <VSEditor("tblSubsidy", "SubsidyType", MaxLength:=1)>
    Public ReadOnly Property TuitionApplicant_SubsidyType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SubsidyType Value)"
            Else
                ' A one-character code read from the linked record, or Nothing without one.
                Return TuitionApplicant_TuitionApplicantLK?.SubsidyType
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_SubsidyType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_SubsidyType", result) Then
                result = XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_SubsidyType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_SubsidyType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' As with the remission type, both Nothing and "" are treated as empty in
                        ' View mode.
                        If TuitionApplicant_SubsidyType = "" Then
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

    <VSEditor("tblSubsidy", "SubsidyValue")>
    Public ReadOnly Property TuitionApplicant_SubsidyValue As Single?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time sample of 1.0 is non-zero, so the field is not hidden in the
                ' designer.
                Return 1.0F
            Else
                Return TuitionApplicant_TuitionApplicantLK?.SubsidyValue
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_SubsidyValue_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("TuitionApplicant_SubsidyValue", result) Then
                ' A Nothing subsidy formats as "", while 0 formats as "0". The visibility property
                ' still hides the 0 case in View mode.
                result = String.Format("{0}", TuitionApplicant_SubsidyValue)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_SubsidyValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_SubsidyValue", result) Then
                result = XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_SubsidyValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_SubsidyValue")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Only a stored zero hides the value in View mode. A Nothing subsidy
                        ' compares as not true and is shown with an empty formatted text.
                        If TuitionApplicant_SubsidyValue = 0 Then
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
    ''' The activity plan description allows up to 100 characters, twice the remission and subsidy
    ''' descriptions.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Public ReadOnly Property TuitionApplicant_ActivityPlanDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityPlanDsc Value)"
            Else
                ' Nothing when the linked applicant is absent.
                Return TuitionApplicant_TuitionApplicantLK?.ActivityPlanDsc
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ActivityPlanDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_ActivityPlanDsc", result) Then
                result = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ActivityPlanDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlanDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' The empty-value check in View mode covers both a missing link and a
                        ' blank description.
                        If TuitionApplicant_ActivityPlanDsc = "" Then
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
    ''' This attribute's table argument is an empty string, unlike the remission, subsidy and
    ''' contact fields, which name a table.
    ''' </summary>
    <VSEditor("", "FirstName", MaxLength:=30)>
    Public ReadOnly Property TuitionApplicant_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                ' Returns Nothing when the linked applicant is absent; no trimming or other change
                ' is applied to the stored name.
                Return TuitionApplicant_TuitionApplicantLK?.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_FirstName_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_FirstName", result) Then
                result = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_FirstName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' A first name of Nothing or "" hides the field in View mode only; other
                        ' modes always show it.
                        If TuitionApplicant_FirstName = "" Then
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
    ''' As with the first name, the attribute names no table and limits the value to 30 characters.
    ''' </summary>
    <VSEditor("", "LastName", MaxLength:=30)>
    Public ReadOnly Property TuitionApplicant_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                Return TuitionApplicant_TuitionApplicantLK?.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LastName_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_LastName", result) Then
                result = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_LastName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Matches the first-name rule: empty or missing names are hidden only in
                        ' View mode.
                        If TuitionApplicant_LastName = "" Then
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
    ''' The value is a nullable Boolean, so three states reach the view: True, False and Nothing
    ''' when the link is missing.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property TuitionApplicant_BlockAllCommunication As Boolean?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time sample is False, so designers show an unchecked state.
                Return False
            Else
                Return TuitionApplicant_TuitionApplicantLK?.BlockAllCommunication
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_BlockAllCommunication_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_BlockAllCommunication", result) Then
                result = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' No value check is made here. The field is shown whenever visibility is unspecified, whether
    ''' the flag is True, False or Nothing.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_BlockAllCommunication")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Up to 100 characters, read from the linked record.
    ''' </summary>
    <VSEditor("tblContact", "VenueContactName", MaxLength:=100)>
    Public ReadOnly Property TuitionApplicant_VenueContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time placeholder text says ContactName, not VenueContactName, so
                ' designers show that shorter name.
                Return "(ContactName Value)"
            Else
                Return TuitionApplicant_TuitionApplicantLK?.VenueContactName
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_VenueContactName_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_VenueContactName", result) Then
                result = XperiosLanguage.GetLanguageString("VenueContactName", "Venue Contact Name")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_VenueContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_VenueContactName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Missing or blank contact names are hidden in View mode, as with the
                        ' other text fields.
                        If TuitionApplicant_VenueContactName = "" Then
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
    ''' Unlike the other numeric fields, this property is a non-nullable Byte, so the view never
    ''' receives Nothing for it.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property TuitionApplicant_ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' The null-coalescing If turns both a missing linked record and a Nothing category
                ' into 0. Zero therefore cannot be told apart from "no value" here.
                Return If(TuitionApplicant_TuitionApplicantLK?.ServiceTypeCategory, CByte(0))
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ServiceTypeCategory_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_ServiceTypeCategory", result) Then
                result = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' No zero check is made, so a category of 0, including one produced by a missing record, is
    ''' still shown when visibility is unspecified.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ServiceTypeCategory")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("", "DOB")>
    Public ReadOnly Property TuitionApplicant_DOB As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses the sample text with the current culture's rules. It is used only
                ' in design mode.
                Return CDate("01-Jan-2000")
            Else
                ' A nullable date: Nothing when the link is missing or no date of birth is stored.
                Return TuitionApplicant_TuitionApplicantLK?.DOB
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_DOB_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("TuitionApplicant_DOB", result) Then
                ' Without a value the result stays "", so a missing date of birth shows as blank
                ' text rather than a formatted default date.
                If TuitionApplicant_DOB.HasValue Then
                    ' The UI culture supplies the month abbreviation. With an English culture, 5
                    ' March 2001 gives "05-Mar-01", while other cultures give localized month
                    ' names in the same day-month-year order.
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_DOB)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_DOB_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_DOB", result) Then
                ' The language key and the English fallback are both "DOB".
                result = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_DOB")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' A date field has no empty-string form, so emptiness is tested with
                        ' HasValue. Only a missing date hides it in View mode.
                        If Not TuitionApplicant_DOB.HasValue Then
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
    ''' The attribute names a pupil table as the source of this nullable integer offset.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property TuitionApplicant_SchoolYearOffset As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time sample of 1 is non-zero, so the field shows in the designer.
                Return 1
            Else
                Return TuitionApplicant_TuitionApplicantLK?.SchoolYearOffset
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_SchoolYearOffset_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_SchoolYearOffset", result) Then
                result = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_SchoolYearOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_SchoolYearOffset")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' The same nullable comparison rule applies as for the Single values. 0
                        ' hides the field in View mode, while Nothing and any other number,
                        ' negatives included, keep it visible.
                        If TuitionApplicant_SchoolYearOffset = 0 Then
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
    ''' The teacher name fields follow the pupil name pattern: no table in the attribute and at most
    ''' 30 characters.
    ''' </summary>
    <VSEditor("", "TeacherFirstName", MaxLength:=30)>
    Public ReadOnly Property TuitionApplicant_TeacherFirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TeacherFirstName Value)"
            Else
                Return TuitionApplicant_TuitionApplicantLK?.TeacherFirstName
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_TeacherFirstName_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_TeacherFirstName", result) Then
                result = XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_TeacherFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_TeacherFirstName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Teacher first name is hidden in View mode when empty or when no linked
                        ' record exists.
                        If TuitionApplicant_TeacherFirstName = "" Then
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
    Public ReadOnly Property TuitionApplicant_TeacherLastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TeacherLastName Value)"
            Else
                Return TuitionApplicant_TuitionApplicantLK?.TeacherLastName
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_TeacherLastName_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_TeacherLastName", result) Then
                result = XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_TeacherLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_TeacherLastName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Same View-mode emptiness rule as the teacher first name.
                        If TuitionApplicant_TeacherLastName = "" Then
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
    ''' The activity rate description allows up to 500 characters, the largest limit among these
    ''' fields.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public ReadOnly Property TuitionApplicant_ActivityRateDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityRateDsc Value)"
            Else
                Return TuitionApplicant_TuitionApplicantLK?.ActivityRateDsc
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ActivityRateDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_ActivityRateDsc", result) Then
                result = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ActivityRateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityRateDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Nothing and "" are both treated as empty when deciding View-mode
                        ' visibility.
                        If TuitionApplicant_ActivityRateDsc = "" Then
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
    ''' Pupil duration is a nullable Integer taken from the activity rate table named in the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblActivityRate", "PupilDuration")>
    Public ReadOnly Property TuitionApplicant_PupilDuration As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' Nothing when the link is missing or the duration is not set. This property has
                ' no formatting or visibility companion here, so the view binds to the raw
                ' nullable value.
                Return TuitionApplicant_TuitionApplicantLK?.PupilDuration
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_PupilDuration_Label As String
        Get
            Dim result As String = ""
            ' The lookup key "TuitionApplicant_PupilDuration" follows the same naming used by
            ' every other label lookup here, and the localized fallback is "Pupil Duration".
            If Not UserGetLabelDsc("TuitionApplicant_PupilDuration", result) Then
                result = XperiosLanguage.GetLanguageString("PupilDuration", "Pupil Duration")
            End If
            Return result
        End Get
    End Property

End Class
