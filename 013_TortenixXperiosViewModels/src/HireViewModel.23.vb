' Exposes read-only, display-ready copies of the fields of the hire record reached through
' TransferedFrom_HireLK, plus one visibility flag for ProgressedFrom_DepositHeld. Each value
' getter first returns a fixed value when Bootstrapper.IsDesignMode is set. Otherwise it reads the
' link and falls back to Nothing, Guid.Empty, DateTime.MinValue or 0 when the link is absent. The
' _Formatted and _Visible getters call their value getter again, so they see the link as it stands
' at the moment of the call and nothing is cached. Labels and formatted texts go first to the
' UserGetLabelDsc and UserGetFormattedValue hooks and use built-in defaults only when a hook
' returns False. Visibility asks UserCodeCheckVisibility first and applies the view-mode and
' empty-value rules only when that answer is Notspecified.
Imports System.Threading
Imports Tortenix.Xperios.Core

Partial Public Class HireViewModel

#Region "Business Rule Logic -  FieldMapping "

    ''' <summary>
    ''' Calls the business rule logic and loads the linked record applying field mapping from the linked record.
    ''' </summary>
    Public Async Function EnsureTransferedFrom_HireLKLoadedAsync() As Threading.Tasks.Task
        ' The link is read once into a local. The function contains no Await, so it runs to the
        ' end synchronously and hands back an already completed Task, whether or not a linked
        ' record is present.
        Dim wLK As LKHireViewModel = TransferedFrom_HireLK
        '' Return; If the linked record is loaded
        If wLK IsNot Nothing Then
            ' Both this early return and the fall-through to End Function end the method without
            ' writing any field. The TransferedFrom_ getters below therefore show only what
            ' TransferedFrom_HireLK already holds when they are read.
            Return
        End If
        '' Exit; Fields mapped from a Null value.
    End Function
#End Region


#Region "Properties - tblHire"
    ''' <summary>
    ''' Decides whether the ProgressedFrom_DepositHeld field is shown. The answer from the user-code
    ''' hook wins; the view mode and a zero test on the value are consulted only when the hook
    ''' leaves the decision open.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_DepositHeld_Visible As Boolean
        Get
            ' Hide and Show from the hook are final. For example, Show returns True even in Normal
            ' mode with a zero deposit value.
            Select Case UserCodeCheckVisibility("ProgressedFrom_DepositHeld")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Any view mode other than Normal shows the field regardless of its value, so
                    ' empty fields stay reachable outside Normal mode.
                    If ViewMode <> ViewModeEnum.Normal Then
                        Return True
                    End If
                    ' In Normal mode a value of exactly 0 hides the field, and any other value,
                    ' including a negative one, shows it.
                    If ProgressedFrom_DepositHeld = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                ' An enum value outside the three handled cases hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names table tblHire and column ApplicationDateTime. The property is read-only
    ''' and takes its value from the linked hire record, not from this view model's own row.
    ''' </summary>
    <VSEditor("tblHire", "ApplicationDateTime")>
    Public ReadOnly Property TransferedFrom_ApplicationDateTime As DateTime
        Get
            ' In design mode the date is parsed from a fixed text and returned before
            ' TransferedFrom_HireLK is read, so designer rendering does not depend on the link.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Dim wLK As LKHireViewModel = TransferedFrom_HireLK
            ' The type is a non-nullable DateTime, so a missing link is reported as
            ' DateTime.MinValue. The _Visible getter below treats that exact value as empty.
            If wLK Is Nothing Then
                Return DateTime.MinValue
            End If
            Return wLK.ApplicationDateTime
        End Get
    End Property

    ''' <summary>
    ''' Produces the display text for the linked application date, with a user-code override checked
    ''' first.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ApplicationDateTime_Formatted As String
        Get
            Dim wValue As String = ""
            ' If the hook returns True, wValue is returned exactly as the hook leaves it, and the
            ' default format is skipped.
            If Not UserGetFormattedValue("TransferedFrom_ApplicationDateTime", wValue) Then
                ' There is no HasValue guard here, because the value is never Nothing. With no
                ' link, DateTime.MinValue (1 Jan 0001) is formatted, which under an English UI
                ' culture gives "01-Jan-01". The month abbreviation comes from CurrentUICulture,
                ' not CurrentCulture.
                wValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_ApplicationDateTime)
            End If
            Return wValue
        End Get
    End Property

    ''' <summary>
    ''' Label text for the linked application date. The user-code hook is asked first, and the
    ''' language lookup is used only when the hook returns False.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ApplicationDateTime_Label As String
        Get
            Dim wValue As String = ""
            If Not UserGetLabelDsc("TransferedFrom_ApplicationDateTime", wValue) Then
                ' The lookup key is the bare column name without the TransferedFrom_ prefix,
                ' together with the readable text "Application Date Time".
                wValue = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return wValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility follows the same three-way rule as the other fields: the hook's Hide or Show is
    ''' final, non-Normal modes always show, and otherwise emptiness decides.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ApplicationDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.Normal Then
                        Return True
                    End If
                    ' Empty means exactly DateTime.MinValue. This covers both a missing link and a
                    ' linked record whose date equals MinValue, and any real date shows the field.
                    If TransferedFrom_ApplicationDateTime = DateTime.MinValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable date, so unlike the application date a missing link yields Nothing instead of a
    ''' sentinel, and emptiness is tested with HasValue.
    ''' </summary>
    <VSEditor("tblHire", "OfferDate")>
    Public ReadOnly Property TransferedFrom_OfferDate As DateTime?
        Get
            ' CDate parses the fixed text into a DateTime, which VB widens to DateTime? for the
            ' return.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Dim wLK As LKHireViewModel = TransferedFrom_HireLK
            If wLK Is Nothing Then
                ' Nothing here becomes a DateTime? without a value, which the _Formatted and
                ' _Visible getters both test with HasValue.
                Return Nothing
            End If
            Return wLK.OfferDate
        End Get
    End Property

    ''' <summary>
    ''' Formatted offer date. The text stays "" when the hook declines and the date has no value, so
    ''' an absent date displays as blank text.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_OfferDate_Formatted As String
        Get
            Dim wValue As String = ""
            If Not UserGetFormattedValue("TransferedFrom_OfferDate", wValue) Then
                If TransferedFrom_OfferDate.HasValue Then
                    ' Passing the nullable to String.Format boxes the underlying DateTime, so the
                    ' dd-MMM-yy pattern applies. For example, 5 March 2024 becomes "05-Mar-24"
                    ' under an English UI culture.
                    wValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_OfferDate)
                End If
            End If
            Return wValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_OfferDate_Label As String
        Get
            Dim wValue As String = ""
            ' Same label order: the user-code hook first, then the language lookup keyed by
            ' "OfferDate".
            If Not UserGetLabelDsc("TransferedFrom_OfferDate", wValue) Then
                wValue = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If
            Return wValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_OfferDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.Normal Then
                        Return True
                    End If
                    ' In Normal mode an offer date with no value hides the field, whether the link
                    ' is missing or the linked record has no offer date.
                    If Not TransferedFrom_OfferDate.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable accepted date read from the linked record. It is Nothing both when the link is
    ''' absent and when the linked record holds no date.
    ''' </summary>
    <VSEditor("tblHire", "AcceptedDate")>
    Public ReadOnly Property TransferedFrom_AcceptedDate As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' The link is read afresh on every call, so a change to TransferedFrom_HireLK shows up
            ' here on the next read without any refresh step.
            Dim wLK As LKHireViewModel = TransferedFrom_HireLK
            If wLK Is Nothing Then
                Return Nothing
            End If
            Return wLK.AcceptedDate
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_AcceptedDate_Formatted As String
        Get
            Dim wValue As String = ""
            If Not UserGetFormattedValue("TransferedFrom_AcceptedDate", wValue) Then
                If TransferedFrom_AcceptedDate.HasValue Then
                    ' Example: an accepted date of 30 November 2023 formats to "30-Nov-23" when
                    ' the UI culture uses English month names.
                    wValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_AcceptedDate)
                End If
            End If
            Return wValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_AcceptedDate_Label As String
        Get
            Dim wValue As String = ""
            If Not UserGetLabelDsc("TransferedFrom_AcceptedDate", wValue) Then
                ' The label key "AcceptedDate" is shared with the unprefixed column name, so a
                ' translation for that key also applies to this linked copy.
                wValue = XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
            End If
            Return wValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_AcceptedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_AcceptedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.Normal Then
                        Return True
                    End If
                    ' A linked record with no accepted date hides the field in Normal mode but
                    ' still shows it in any other view mode.
                    If Not TransferedFrom_AcceptedDate.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable finish date taken from the linked hire record, with the same design-mode and
    ''' missing-link handling as the other dates.
    ''' </summary>
    <VSEditor("tblHire", "FinishDate")>
    Public ReadOnly Property TransferedFrom_FinishDate As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' The local holds the link for both the Nothing test and the property read, so the
            ' link is read only once per call.
            Dim wLK As LKHireViewModel = TransferedFrom_HireLK
            If wLK Is Nothing Then
                Return Nothing
            End If
            Return wLK.FinishDate
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_FinishDate_Formatted As String
        Get
            Dim wValue As String = ""
            If Not UserGetFormattedValue("TransferedFrom_FinishDate", wValue) Then
                If TransferedFrom_FinishDate.HasValue Then
                    ' The two-digit year pattern yy drops the century. For example, finish dates
                    ' in 1925 and 2025 both show "25".
                    wValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_FinishDate)
                End If
            End If
            Return wValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_FinishDate_Label As String
        Get
            Dim wValue As String = ""
            If Not UserGetLabelDsc("TransferedFrom_FinishDate", wValue) Then
                ' The default label is looked up under "FinishDate" with the text "Finish Date".
                wValue = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return wValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.Normal Then
                        Return True
                    End If
                    ' HasValue is the only emptiness test, so any stored finish date, however
                    ' early, makes the field visible in Normal mode.
                    If Not TransferedFrom_FinishDate.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable start date from the linked record. A missing link gives Nothing rather than
    ''' DateTime.MinValue.
    ''' </summary>
    <VSEditor("tblHire", "StartDate")>
    Public ReadOnly Property TransferedFrom_StartDate As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Dim wLK As LKHireViewModel = TransferedFrom_HireLK
            If wLK Is Nothing Then
                Return Nothing
            End If
            Return wLK.StartDate
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_StartDate_Formatted As String
        Get
            Dim wValue As String = ""
            If Not UserGetFormattedValue("TransferedFrom_StartDate", wValue) Then
                If TransferedFrom_StartDate.HasValue Then
                    ' Example: a start date of 1 July 2024 becomes "01-Jul-24" under an English UI
                    ' culture; other cultures supply their own month abbreviation.
                    wValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_StartDate)
                End If
            End If
            Return wValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_StartDate_Label As String
        Get
            Dim wValue As String = ""
            If Not UserGetLabelDsc("TransferedFrom_StartDate", wValue) Then
                ' Label lookup uses the key "StartDate" unless the user-code hook supplies text.
                wValue = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return wValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.Normal Then
                        Return True
                    End If
                    ' An unset start date hides the field only when the hook says Notspecified and
                    ' the view mode is Normal.
                    If Not TransferedFrom_StartDate.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The service type is a non-nullable Guid. With no link it is reported as Guid.Empty, while a
    ''' linked record supplies its own value.
    ''' </summary>
    <VSEditor("tblHire", "ServiceType")>
    Public ReadOnly Property TransferedFrom_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a Guid parsed from a fixed literal before the link is read.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim wLK As LKHireViewModel = TransferedFrom_HireLK
            If wLK Is Nothing Then
                ' Guid.Empty is returned here because the type cannot carry Nothing.
                Return Guid.Empty
            End If
            Return wLK.ServiceType
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ServiceType_Label As String
        Get
            Dim wValue As String = ""
            If Not UserGetLabelDsc("TransferedFrom_ServiceType", wValue) Then
                ' Label for the linked service type. There is no formatted text getter here, so
                ' only the hook or the language lookup supply display text.
                wValue = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return wValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the service type never looks at the value.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.Normal Then
                        Return True
                    End If
                    ' Under Notspecified both branches return True, so only the hook's Hide, or an
                    ' enum value outside the three handled cases, hides this field.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute gives Notes a MaxLength of 1000. This property only reads the value from the
    ''' linked record and writes nothing back.
    ''' </summary>
    <VSEditor("tblHire", "Notes", MaxLength:=1000)>
    Public ReadOnly Property TransferedFrom_Notes As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed text instead of reading the link.
                Return "(Notes Value)"
            End If
            Dim wLK As LKHireViewModel = TransferedFrom_HireLK
            If wLK Is Nothing Then
                ' A missing link yields a Nothing string rather than "", and the _Visible test
                ' below treats both the same way.
                Return Nothing
            End If
            Return wLK.Notes
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Notes_Label As String
        Get
            Dim wValue As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Notes", wValue) Then
                ' The key and the default text are both "Notes".
                wValue = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return wValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.Normal Then
                        Return True
                    End If
                    ' VB string equality treats Nothing as equal to "", so a missing link, a
                    ' Nothing note and an empty note all hide the field in Normal mode. A note of
                    ' only spaces is not equal to "" and shows.
                    If TransferedFrom_Notes = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid reference from the linked record. It is Nothing when the link is absent or
    ''' the linked record has no value.
    ''' </summary>
    <VSEditor("tblHire", "AdditionalInformationForm")>
    Public ReadOnly Property TransferedFrom_AdditionalInformationForm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a parsed fixed Guid, which VB widens to Guid? with a value,
                ' so a designer sees the field as filled.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim wLK As LKHireViewModel = TransferedFrom_HireLK
            If wLK Is Nothing Then
                Return Nothing
            End If
            Return wLK.AdditionalInformationForm
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_AdditionalInformationForm_Label As String
        Get
            Dim wValue As String = ""
            If Not UserGetLabelDsc("TransferedFrom_AdditionalInformationForm", wValue) Then
                ' Language key "AdditionalInformationForm" with the readable text "Additional
                ' Information Form".
                wValue = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return wValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.Normal Then
                        Return True
                    End If
                    ' In Normal mode the field hides only when the Guid? has no value. Any Guid
                    ' that is present, whatever its digits, counts as filled.
                    If Not TransferedFrom_AdditionalInformationForm.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Raw XML text from the linked record. The attribute carries a MaxLength of 10000, ten times
    ''' that of Notes.
    ''' </summary>
    <VSEditor("tblHire", "AdditionalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property TransferedFrom_AdditionalInformationXML As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AdditionalInformationXML Value)"
            End If
            ' Same link read as the other getters: Nothing when there is no linked record,
            ' otherwise the linked record's raw string.
            Dim wLK As LKHireViewModel = TransferedFrom_HireLK
            If wLK Is Nothing Then
                Return Nothing
            End If
            Return wLK.AdditionalInformationXML
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_AdditionalInformationXML_Formatted As String
        Get
            Dim wValue As String = ""
            If Not UserGetFormattedValue("TransferedFrom_AdditionalInformationXML", wValue) Then
                ' The default display text comes from CoreFunctions.FormatXMLContent applied to
                ' the raw value, which is Nothing when there is no link. No date-style HasValue
                ' guard applies here.
                wValue = CoreFunctions.FormatXMLContent(TransferedFrom_AdditionalInformationXML)
            End If
            Return wValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_AdditionalInformationXML_Label As String
        Get
            Dim wValue As String = ""
            If Not UserGetLabelDsc("TransferedFrom_AdditionalInformationXML", wValue) Then
                ' Label key "AdditionalInformationXML" with the readable text "Additional
                ' Information XML".
                wValue = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
            End If
            Return wValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_AdditionalInformationXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_AdditionalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.Normal Then
                        Return True
                    End If
                    ' This uses the raw value, not the formatted text, so the decision does not
                    ' depend on what FormatXMLContent returns. A Nothing or "" value hides the
                    ' field in Normal mode.
                    If TransferedFrom_AdditionalInformationXML = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Guid for the resource group. A missing link maps to Guid.Empty, as with the
    ''' service type.
    ''' </summary>
    <VSEditor("tblHire", "ResourceGroup")>
    Public ReadOnly Property TransferedFrom_ResourceGroup As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim wLK As LKHireViewModel = TransferedFrom_HireLK
            If wLK Is Nothing Then
                Return Guid.Empty
            End If
            Return wLK.ResourceGroup
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ResourceGroup_Label As String
        Get
            Dim wValue As String = ""
            If Not UserGetLabelDsc("TransferedFrom_ResourceGroup", wValue) Then
                ' The default label uses the key "ResourceGroup" and the text "Resource Group".
                wValue = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return wValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.Normal Then
                        Return True
                    End If
                    ' As with the service type, Notspecified always yields True, so only the hook
                    ' can hide this field.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable resource type Guid. Unlike the resource group it can be Nothing, which drives the
    ''' visibility test below.
    ''' </summary>
    <VSEditor("tblHire", "ResourceType")>
    Public ReadOnly Property TransferedFrom_ResourceType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim wLK As LKHireViewModel = TransferedFrom_HireLK
            If wLK Is Nothing Then
                Return Nothing
            End If
            Return wLK.ResourceType
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ResourceType_Label As String
        Get
            Dim wValue As String = ""
            If Not UserGetLabelDsc("TransferedFrom_ResourceType", wValue) Then
                ' The language key is "ResourceType" and the readable text "Resource Type".
                wValue = XperiosLanguage.GetLanguageString("ResourceType", "Resource Type")
            End If
            Return wValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ResourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ResourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.Normal Then
                        Return True
                    End If
                    ' A resource type with no value hides the field in Normal mode; any other mode
                    ' still shows it.
                    If Not TransferedFrom_ResourceType.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer quantity from the linked record. Design mode gives 1, and a missing link gives 0.
    ''' </summary>
    <VSEditor("tblHire", "Quantity")>
    Public ReadOnly Property TransferedFrom_Quantity As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode value is non-zero, so the _Visible rule below shows the field in
                ' a designer even in Normal mode.
                Return 1
            End If
            Dim wLK As LKHireViewModel = TransferedFrom_HireLK
            If wLK Is Nothing Then
                ' Zero stands for a missing link, so a real linked quantity of 0 cannot be told
                ' apart from no link at all.
                Return 0
            End If
            Return wLK.Quantity
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Quantity_Label As String
        Get
            Dim wValue As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Quantity", wValue) Then
                ' Label key and text are both "Quantity".
                wValue = XperiosLanguage.GetLanguageString("Quantity", "Quantity")
            End If
            Return wValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Quantity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Quantity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.Normal Then
                        Return True
                    End If
                    ' Only exactly 0 hides the field in Normal mode. For example, Quantity 3 shows
                    ' it, and so does a negative quantity, because the test is equality with zero.
                    If TransferedFrom_Quantity = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid for the booker on the linked record. It is Nothing with no link or no booker.
    ''' </summary>
    <VSEditor("tblHire", "Booker")>
    Public ReadOnly Property TransferedFrom_Booker As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim wLK As LKHireViewModel = TransferedFrom_HireLK
            If wLK Is Nothing Then
                Return Nothing
            End If
            Return wLK.Booker
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Booker_Label As String
        Get
            Dim wValue As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Booker", wValue) Then
                ' Label key and text are both "Booker".
                wValue = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return wValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.Normal Then
                        Return True
                    End If
                    ' The field hides when the booker Guid has no value, the hook says
                    ' Notspecified and the view mode is Normal.
                    If Not TransferedFrom_Booker.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid for the debtor on the linked record, with the same fallbacks as the booker.
    ''' </summary>
    <VSEditor("tblHire", "Debtor")>
    Public ReadOnly Property TransferedFrom_Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim wLK As LKHireViewModel = TransferedFrom_HireLK
            If wLK Is Nothing Then
                Return Nothing
            End If
            Return wLK.Debtor
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Debtor_Label As String
        Get
            Dim wValue As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Debtor", wValue) Then
                ' Label key and text are both "Debtor".
                wValue = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return wValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.Normal Then
                        Return True
                    End If
                    ' A debtor with no value hides the field under the same Notspecified and
                    ' Normal-mode condition used for the booker.
                    If Not TransferedFrom_Debtor.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable notification date of the leave request on the linked record. It is Nothing when the
    ''' link is absent.
    ''' </summary>
    <VSEditor("tblHire", "LeaveRequestNotificationDate")>
    Public ReadOnly Property TransferedFrom_LeaveRequestNotificationDate As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Dim wLK As LKHireViewModel = TransferedFrom_HireLK
            If wLK Is Nothing Then
                Return Nothing
            End If
            Return wLK.LeaveRequestNotificationDate
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_LeaveRequestNotificationDate_Formatted As String
        Get
            Dim wValue As String = ""
            If Not UserGetFormattedValue("TransferedFrom_LeaveRequestNotificationDate", wValue) Then
                ' The HasValue guard leaves the text as "" for an unset date, so nothing is
                ' formatted when the value is missing.
                If TransferedFrom_LeaveRequestNotificationDate.HasValue Then
                    wValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_LeaveRequestNotificationDate)
                End If
            End If
            Return wValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_LeaveRequestNotificationDate_Label As String
        Get
            Dim wValue As String = ""
            If Not UserGetLabelDsc("TransferedFrom_LeaveRequestNotificationDate", wValue) Then
                ' Here the default text "Notification" differs from the key
                ' "LeaveRequestNotificationDate", so the default label is shorter than the column
                ' name.
                wValue = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            End If
            Return wValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_LeaveRequestNotificationDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_LeaveRequestNotificationDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.Normal Then
                        Return True
                    End If
                    ' An unset notification date hides the field in Normal mode and shows it in
                    ' any other mode.
                    If Not TransferedFrom_LeaveRequestNotificationDate.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable leave request date from the linked record, handled like the other nullable dates.
    ''' </summary>
    <VSEditor("tblHire", "LeaveRequestDate")>
    Public ReadOnly Property TransferedFrom_LeaveRequestDate As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Dim wLK As LKHireViewModel = TransferedFrom_HireLK
            If wLK Is Nothing Then
                Return Nothing
            End If
            Return wLK.LeaveRequestDate
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_LeaveRequestDate_Formatted As String
        Get
            Dim wValue As String = ""
            If Not UserGetFormattedValue("TransferedFrom_LeaveRequestDate", wValue) Then
                If TransferedFrom_LeaveRequestDate.HasValue Then
                    ' Example: a leave request on 14 February 2024 shows as "14-Feb-24" when the
                    ' UI culture supplies English month abbreviations.
                    wValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_LeaveRequestDate)
                End If
            End If
            Return wValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_LeaveRequestDate_Label As String
        Get
            Dim wValue As String = ""
            If Not UserGetLabelDsc("TransferedFrom_LeaveRequestDate", wValue) Then
                ' Label key "LeaveRequestDate" with the readable text "Leave Request Date".
                wValue = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return wValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_LeaveRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.Normal Then
                        Return True
                    End If
                    ' A leave request date with no value hides the field in Normal mode.
                    If Not TransferedFrom_LeaveRequestDate.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text leave request information from the linked record, with a MaxLength of 1000 in its
    ''' attribute.
    ''' </summary>
    <VSEditor("tblHire", "LeaveRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property TransferedFrom_LeaveRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveRequestInfo Value)"
            End If
            Dim wLK As LKHireViewModel = TransferedFrom_HireLK
            If wLK Is Nothing Then
                ' Nothing is returned when the link is absent. Callers must allow for a Nothing
                ' string here as well as "".
                Return Nothing
            End If
            Return wLK.LeaveRequestInfo
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_LeaveRequestInfo_Label As String
        Get
            Dim wValue As String = ""
            If Not UserGetLabelDsc("TransferedFrom_LeaveRequestInfo", wValue) Then
                ' Label key "LeaveRequestInfo" with the readable text "Leave Request Info", used
                ' only when the hook returns False.
                wValue = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return wValue
        End Get
    End Property

#End Region

#Region "Presentation Support"

#End Region

End Class
