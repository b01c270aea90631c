' Exposes read-only, display-ready fields of the applicant record linked to an exam record,
' reached through TuitionApplicant_TuitionApplicantLK. Each field comes as a small group: a value
' property, a _Label property, sometimes a _Formatted property, and usually a _Visible property.
' The label, formatted and visibility getters each ask a per-field user hook first, passing the
' prefixed key "TuitionApplicant_<Field>". They fall back to built-in behaviour only when that
' hook does not decide. Nothing is cached, so every getter re-reads the linked record and reflects
' whatever it holds at that moment.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Tortenix.Xperios.DAL.Main
Imports Tortenix.Xperios.Core
Partial Public Class ExamRecordViewModel

#Region "Navigation"

    ''' <summary>
    ''' Visibility is decided in a fixed order. If the user-code hook answers Hide or Show, that
    ''' answer wins. If it answers Notspecified, ModifyItem mode hides the field when it has no
    ''' value, and every other view mode shows it. The same shape repeats for each field below; only
    ''' the test for "no value" changes with the field's type.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_PupilSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_PupilSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ModifyItem
                            ' In VB, string equality treats Nothing as equal to "". So an absent
                            ' linked record, a Nothing value and an empty string all hide the
                            ' field in ModifyItem mode.
                            If TuitionApplicant_PupilSchoolYear = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any CheckVisibilityEnum value other than the three handled above ends up here,
                ' so the field is hidden rather than shown by default.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "PupilDOB")>
    Public ReadOnly Property TuitionApplicant_PupilDOB As Date?
        Get
            ' In design mode the getter returns a fixed placeholder, so the designer has a
            ' non-null date to render. At run time the real value is read from the linked record.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' The ?. operator yields Nothing when no linked applicant record is loaded, so
                ' this nullable Date comes back empty rather than throwing.
                Return TuitionApplicant_TuitionApplicantLK?.PupilDOB
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_PupilDOB_Formatted As String
        Get
            Dim strReturn As String = ""
            ' If the user hook reports that it handled this field, its result is kept and no
            ' default formatting is applied.
            If Not UserGetFormattedValue("TuitionApplicant_PupilDOB", strReturn) Then
                ' Default text is a two-digit day, the abbreviated month name and a two-digit
                ' year, using the UI culture, so month names follow the display language. When the
                ' date is Nothing, the HasValue check leaves the result as "".
                If TuitionApplicant_PupilDOB.HasValue Then strReturn = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_PupilDOB)
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_PupilDOB_Label As String
        Get
            Dim strReturn As String = ""
            ' The fallback lookup key is the bare column name "PupilDOB", not the prefixed name
            ' given to the hook. The second argument is the text supplied alongside that key.
            If Not UserGetLabelDsc("TuitionApplicant_PupilDOB", strReturn) Then strReturn = XperiosLanguage.GetLanguageString("PupilDOB", "Pupil DOB")
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_PupilDOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_PupilDOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ModifyItem
                            ' Date? has no empty-string form, so "no value" here means Nothing.
                            ' Any actual date, whatever it is, keeps the field visible in
                            ' ModifyItem mode.
                            If TuitionApplicant_PupilDOB Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "VATCode")>
    Public ReadOnly Property TuitionApplicant_VATCode As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The nullable Guid comes straight from the linked record and is Nothing when that
                ' record is absent.
                Return TuitionApplicant_TuitionApplicantLK?.VATCode
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_VATCode_Label As String
        Get
            Dim strReturn As String = ""
            ' Unlike most labels here, the text passed with the key is the unspaced column name
            ' itself.
            If Not UserGetLabelDsc("TuitionApplicant_VATCode", strReturn) Then strReturn = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ModifyItem
                            ' A Nothing Guid hides the field in ModifyItem mode. Any Guid that is
                            ' present keeps it visible.
                            If TuitionApplicant_VATCode Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names a remission table and a 50-character limit, but the value itself is read
    ''' from the same linked applicant object as the other fields.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
    Public ReadOnly Property TuitionApplicant_RemissionDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RemissionDsc Value)"
            Else
                ' This returns Nothing both when the linked record is absent and when it holds no
                ' remission description. The visibility check below treats those two cases the
                ' same.
                Return TuitionApplicant_TuitionApplicantLK?.RemissionDsc
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_RemissionDsc_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_RemissionDsc", strReturn) Then strReturn = XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_RemissionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ModifyItem
                            ' A Nothing or empty description hides the field when modifying an
                            ' item. A description made only of spaces is not equal to "", so it
                            ' stays visible.
                            If TuitionApplicant_RemissionDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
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
                ' The attribute declares a one-character limit for this column. The value is
                ' passed through unchanged, with no trimming or checking here.
                Return TuitionApplicant_TuitionApplicantLK?.RemissionType
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_RemissionType_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_RemissionType", strReturn) Then strReturn = XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_RemissionType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ModifyItem
                            ' As with the description, Nothing and "" both count as empty because
                            ' of VB string comparison.
                            If TuitionApplicant_RemissionType = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRemission", "RemissionValue")>
    Public ReadOnly Property TuitionApplicant_RemissionValue As Single?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time value is the integer literal 1, widened to Single? for the
                ' designer.
                Return 1
            Else
                Return TuitionApplicant_TuitionApplicantLK?.RemissionValue
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_RemissionValue_Formatted As String
        Get
            Dim strReturn As String = ""
            ' When the hook declines, String.Format turns a Nothing value into "" and a number
            ' into text. It uses the current culture rather than the UI culture used for the date
            ' fields, so 2.5 becomes "2.5" under en-US and "2,5" under de-DE.
            If Not UserGetFormattedValue("TuitionApplicant_RemissionValue", strReturn) Then strReturn = String.Format("{0}", TuitionApplicant_RemissionValue)
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_RemissionValue_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_RemissionValue", strReturn) Then strReturn = XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_RemissionValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_RemissionValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ModifyItem
                            ' Comparing a nullable Single with 0 gives Nothing when the value is
                            ' Nothing, and If treats that as False. So only an actual 0 hides the
                            ' field; Nothing stays visible. For example, 0 is hidden, 12.5 is
                            ' shown, and a missing value is shown.
                            If TuitionApplicant_RemissionValue = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The subsidy fields mirror the remission group above: a description of up to 50 characters, a
    ''' one-character type and a nullable Single value.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyDsc", MaxLength:=50)>
    Public ReadOnly Property TuitionApplicant_SubsidyDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SubsidyDsc Value)"
            Else
                ' Reads through the same linked record, so it is Nothing when no applicant is
                ' attached.
                Return TuitionApplicant_TuitionApplicantLK?.SubsidyDsc
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_SubsidyDsc_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_SubsidyDsc", strReturn) Then strReturn = XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_SubsidyDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_SubsidyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ModifyItem
                            ' Both Nothing and "" hide the subsidy description in ModifyItem mode.
                            ' Other modes always show it when the hook is Notspecified.
                            If TuitionApplicant_SubsidyDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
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
                ' The value is passed through unchanged. The one-character limit appears only in
                ' the attribute metadata.
                Return TuitionApplicant_TuitionApplicantLK?.SubsidyType
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_SubsidyType_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_SubsidyType", strReturn) Then strReturn = XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_SubsidyType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_SubsidyType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ModifyItem
                            If TuitionApplicant_SubsidyType = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblSubsidy", "SubsidyValue")>
    Public ReadOnly Property TuitionApplicant_SubsidyValue As Single?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return TuitionApplicant_TuitionApplicantLK?.SubsidyValue
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_SubsidyValue_Formatted As String
        Get
            Dim strReturn As String = ""
            ' Formatting follows the same rule as RemissionValue: a Nothing value gives "", and
            ' numbers use the current culture's decimal separator.
            If Not UserGetFormattedValue("TuitionApplicant_SubsidyValue", strReturn) Then strReturn = String.Format("{0}", TuitionApplicant_SubsidyValue)
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_SubsidyValue_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_SubsidyValue", strReturn) Then strReturn = XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_SubsidyValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_SubsidyValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ModifyItem
                            ' The same nullable comparison as RemissionValue applies: 0 hides the
                            ' field, while a Nothing subsidy value is left visible because the
                            ' comparison gives Nothing.
                            If TuitionApplicant_SubsidyValue = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute declares a 100-character limit for the activity plan description, twice that
    ''' of the remission and subsidy descriptions.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Public ReadOnly Property TuitionApplicant_ActivityPlanDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityPlanDsc Value)"
            Else
                Return TuitionApplicant_TuitionApplicantLK?.ActivityPlanDsc
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ActivityPlanDsc_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_ActivityPlanDsc", strReturn) Then strReturn = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ActivityPlanDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ModifyItem
                            ' An activity plan description that is Nothing or empty hides the
                            ' field when modifying. Any other mode shows it.
                            If TuitionApplicant_ActivityPlanDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This attribute passes an empty table name, unlike the fields above that name their table.
    ''' </summary>
    <VSEditor("", "FirstName", MaxLength:=30)>
    Public ReadOnly Property TuitionApplicant_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                ' The first name is read through the linked record and is Nothing when the record
                ' is absent.
                Return TuitionApplicant_TuitionApplicantLK?.FirstName
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_FirstName_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_FirstName", strReturn) Then strReturn = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ModifyItem
                            ' With the hook undecided, ModifyItem mode hides a missing or empty
                            ' first name.
                            If TuitionApplicant_FirstName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' As with FirstName, the attribute gives only a column name and a 30-character limit.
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
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_LastName", strReturn) Then strReturn = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ModifyItem
                            ' The same string-emptiness rule applies: Nothing and "" both hide the
                            ' last name in ModifyItem mode.
                            If TuitionApplicant_LastName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A nullable Boolean: True, False and Nothing are three distinct states. The design-time value
    ''' is False.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property TuitionApplicant_BlockAllCommunication As Boolean?
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Nothing here means either that the linked record is absent or that it holds no
                ' flag value.
                Return TuitionApplicant_TuitionApplicantLK?.BlockAllCommunication
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_BlockAllCommunication_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_BlockAllCommunication", strReturn) Then strReturn = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This Select Case has no ModifyItem branch, so there is no emptiness test.
                    ' With the hook undecided, the field is shown in every mode, including when
                    ' its value is False or Nothing.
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
    ''' The attribute declares a 100-character limit for the venue contact name.
    ''' </summary>
    <VSEditor("tblContact", "VenueContactName", MaxLength:=100)>
    Public ReadOnly Property TuitionApplicant_VenueContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            Else
                Return TuitionApplicant_TuitionApplicantLK?.VenueContactName
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_VenueContactName_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_VenueContactName", strReturn) Then strReturn = XperiosLanguage.GetLanguageString("VenueContactName", "Venue Contact Name")
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_VenueContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_VenueContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ModifyItem
                            ' A venue contact name that is Nothing or "" hides the field in
                            ' ModifyItem mode.
                            If TuitionApplicant_VenueContactName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Unlike the other value properties, this one is a non-nullable Byte, so callers always get a
    ''' number.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property TuitionApplicant_ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' If() coalesces a Nothing result to 0. So a missing linked record and a stored 0
                ' both come back as 0; for example, no applicant gives 0, and a stored 3 gives 3.
                Return If(TuitionApplicant_TuitionApplicantLK?.ServiceTypeCategory, CByte(0))
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ServiceTypeCategory_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_ServiceTypeCategory", strReturn) Then strReturn = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with BlockAllCommunication, there is no ModifyItem test. Because a 0
                    ' could mean either "absent" or a real category, the field is shown in every
                    ' mode when the hook is Notspecified.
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
    ''' This reads a separate DOB column from PupilDOB above, with the same design-time placeholder
    ''' and nullable Date type.
    ''' </summary>
    <VSEditor("", "DOB")>
    Public ReadOnly Property TuitionApplicant_DOB As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' The value is Nothing when there is no linked record. The formatted and visible
                ' getters below depend on that to produce "" and to hide the field.
                Return TuitionApplicant_TuitionApplicantLK?.DOB
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_DOB_Formatted As String
        Get
            Dim strReturn As String = ""
            ' A user hook that handles this field bypasses the default date pattern entirely.
            If Not UserGetFormattedValue("TuitionApplicant_DOB", strReturn) Then
                ' This uses the same day, abbreviated month and two-digit year pattern as
                ' PupilDOB, in the UI culture. A Nothing date yields "".
                If TuitionApplicant_DOB.HasValue Then strReturn = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_DOB)
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_DOB_Label As String
        Get
            Dim strReturn As String = ""
            ' The key and its accompanying text are both the bare "DOB", with no expanded wording.
            If Not UserGetLabelDsc("TuitionApplicant_DOB", strReturn) Then strReturn = XperiosLanguage.GetLanguageString("DOB", "DOB")
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ModifyItem
                            ' Only Nothing hides the date of birth in ModifyItem mode. Every
                            ' actual date shows it.
                            If TuitionApplicant_DOB Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A nullable Integer. The design-time placeholder 1 is returned only in the designer.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property TuitionApplicant_SchoolYearOffset As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' This returns Nothing when the linked record is absent, which is different from
                ' an actual offset of 0.
                Return TuitionApplicant_TuitionApplicantLK?.SchoolYearOffset
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_SchoolYearOffset_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_SchoolYearOffset", strReturn) Then strReturn = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_SchoolYearOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ModifyItem
                            ' The nullable comparison gives Nothing for a Nothing offset, so that
                            ' case stays visible. Only an exact 0 hides the field; for example, -1
                            ' and 2 are both shown.
                            If TuitionApplicant_SchoolYearOffset = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The teacher name fields use an empty table name in the attribute and a 30-character limit,
    ''' like the applicant name fields.
    ''' </summary>
    <VSEditor("", "TeacherFirstName", MaxLength:=30)>
    Public ReadOnly Property TuitionApplicant_TeacherFirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TeacherFirstName Value)"
            Else
                ' The teacher first name is read from the same linked applicant object as every
                ' other field here.
                Return TuitionApplicant_TuitionApplicantLK?.TeacherFirstName
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_TeacherFirstName_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_TeacherFirstName", strReturn) Then strReturn = XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_TeacherFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_TeacherFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ModifyItem
                            ' A teacher first name that is Nothing or "" hides the field in
                            ' ModifyItem mode. Other modes show it while the hook is Notspecified.
                            If TuitionApplicant_TeacherFirstName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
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
                ' This returns Nothing when no linked record is loaded. Callers comparing it with
                ' "" in VB will treat that Nothing as empty.
                Return TuitionApplicant_TuitionApplicantLK?.TeacherLastName
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_TeacherLastName_Label As String
        Get
            Dim strReturn As String = ""
            ' If the hook supplies no label, the text comes from the language lookup keyed by
            ' "TeacherLastName", with "Teacher Last Name" passed alongside it.
            If Not UserGetLabelDsc("TuitionApplicant_TeacherLastName", strReturn) Then strReturn = XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
            Return strReturn
        End Get
    End Property

#End Region

End Class
