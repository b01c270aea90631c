' Exposes configuration settings held in an ItemModel as bindable view-model properties. Each
' setting is paired with companion _Label, _Visible, _ToolTip and sometimes _Formatted properties
' that a view binds to. Reads check design mode first, so designers see placeholder values, and
' fall back to a default when no ItemModel is loaded. Writes do nothing until ItemModel exists;
' they then go through ChangePropertyValue, raise change notifications only when it reports a
' change, and always pass the old value to PropertyModified. Lookup-backed read-only values come
' from the selected lookup view models, and a long run of heading labels and visibility flags lays
' out the configuration screen.
Imports System.ComponentModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Xml.Serialization
Imports HtmlAgilityPack
Imports Microsoft.CodeAnalysis
Imports SkiaSharp

Partial Public Class ConfigurationViewModel

    ''' <summary>
    ''' The VSEditor attribute ties this property to the UseVAT column of tblConfiguration. Design
    ''' mode reads as False, and so does a missing ItemModel, so a view bound before loading shows
    ''' an unticked box instead of failing.
    ''' </summary>
    <VSEditor("tblConfiguration", "UseVAT")> Public Property UseVAT As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False Else If ItemModel IsNot Nothing Then Return ItemModel.UseVAT Else Return False
        End Get
        Set(Value As Boolean)
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' receives the value as it stood before the write.
                Dim ov As Boolean = ItemModel.UseVAT
                ' PropertyChanged is raised only when ChangePropertyValue returns True, so writing
                ' the same value again causes no binding refresh.
                If ChangePropertyValue(Of Boolean)(ItemModel.UseVAT, Value, "UseVAT") Then
                    RaisePropertyChanged("UseVAT")
                End If
                ' PropertyModified runs whether or not the value changed, so it sees every write
                ' attempt, including no-op writes where ov equals Value.
                PropertyModified(Of Boolean)("UseVAT", ov, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Labels resolve in two tiers. When UserGetLabelDsc returns True, the text it placed in
    ''' LabelDsc is used; otherwise the language table is queried with the English text as fallback.
    ''' </summary>
    Public ReadOnly Property UseVAT_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("UseVAT", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("UseVAT", "Use VAT")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property UseVAT_Visible As Boolean
        Get
            ' The user code result maps as follows: Hide gives False, Show and Notspecified give
            ' True, and any other enum value falls through to False, so an unrecognised state
            ' hides the field.
            Select Case UserCodeCheckVisibility("UseVAT")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property UseVAT_ToolTip As String
        Get
            ' An empty user tooltip triggers the language lookup, and so does a Nothing one,
            ' because VB's = treats Nothing as equal to "".
            Dim Result As String = UserDefinedToolTip("UseVAT")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("UseVAT_ToolTip", "Enter Use VAT")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' MaxLength 20 is declared only on the attribute; the setter itself neither truncates nor
    ''' checks the length of Value.
    ''' </summary>
    <VSEditor("tblConfiguration", "VATNumber", MaxLength:=20)> Public Property VATNumber As String
        Get
            ' Design mode shows a literal placeholder. With no ItemModel the getter returns
            ' Nothing, which VATNumber_Visible treats as empty.
            If Bootstrapper.IsDesignMode Then Return "(VATNumber Value)" Else If ItemModel IsNot Nothing Then Return ItemModel.VATNumber Else Return Nothing
        End Get
        Set(Value As String)
            ' A Nothing value is skipped entirely, leaving ItemModel.VATNumber unchanged and
            ' reporting nothing to PropertyModified; an empty string is still written.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim ov As String = ItemModel.VATNumber
                If ChangePropertyValue(Of String)(ItemModel.VATNumber, Value, "VATNumber") Then
                    RaisePropertyChanged("VATNumber")
                End If
                PropertyModified(Of String)("VATNumber", ov, True)
            End If
        End Set
    End Property
    Public ReadOnly Property VATNumber_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("VATNumber", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("VATNumber", "VATNumber")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property VATNumber_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATNumber")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no override, View mode hides an empty VAT number so read-only screens
                    ' do not show a blank row, while other modes keep it so it can be filled in.
                    ' For example, VATNumber = Nothing in View mode compares equal to "" and
                    ' returns False.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If VATNumber = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VATNumber_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("VATNumber")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("VATNumber_ToolTip", "Enter VATNumber")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Follows the UseVAT pattern: design mode and a missing ItemModel both read as False.
    ''' </summary>
    <VSEditor("tblConfiguration", "WarnIfPupilAlreadyInActivity")> Public Property WarnIfPupilAlreadyInActivity As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False Else If ItemModel IsNot Nothing Then Return ItemModel.WarnIfPupilAlreadyInActivity Else Return False
        End Get
        Set(Value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim ov As Boolean = ItemModel.WarnIfPupilAlreadyInActivity
                If ChangePropertyValue(Of Boolean)(ItemModel.WarnIfPupilAlreadyInActivity, Value, "WarnIfPupilAlreadyInActivity") Then
                    RaisePropertyChanged("WarnIfPupilAlreadyInActivity")
                End If
                PropertyModified(Of Boolean)("WarnIfPupilAlreadyInActivity", ov, True)
            End If
        End Set
    End Property
    Public ReadOnly Property WarnIfPupilAlreadyInActivity_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("WarnIfPupilAlreadyInActivity", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("WarnIfPupilAlreadyInActivity", "Warn If Pupil Already In Activity")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property WarnIfPupilAlreadyInActivity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("WarnIfPupilAlreadyInActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This flag has no empty-value rule, so Notspecified shows it in every view
                    ' mode, as for UseVAT.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property WarnIfPupilAlreadyInActivity_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("WarnIfPupilAlreadyInActivity")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("WarnIfPupilAlreadyInActivity_ToolTip", "Enter Warn If Pupil Already In Activity")
            End If
            Return Result
        End Get
    End Property
    <VSEditor("tblConfiguration", "WriteOffLimit")> Public Property WriteOffLimit As Decimal
        Get
            ' Design mode returns 1 so the currency preview is not zero. Without an ItemModel,
            ' Return Nothing on a Decimal yields 0D, which WriteOffLimit_Visible then hides in
            ' View mode.
            If Bootstrapper.IsDesignMode Then Return 1 Else If ItemModel IsNot Nothing Then Return ItemModel.WriteOffLimit Else Return Nothing
        End Get
        Set(Value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim ov As Decimal = ItemModel.WriteOffLimit
                If ChangePropertyValue(Of Decimal)(ItemModel.WriteOffLimit, Value, "WriteOffLimit") Then
                    RaisePropertyChanged("WriteOffLimit")
                    ' WriteOffLimit_Formatted is derived from this value, so it is notified as
                    ' well; otherwise a bound formatted display would keep showing the previous
                    ' amount.
                    RaisePropertyChanged(NameOf(WriteOffLimit_Formatted))
                End If
                PropertyModified(Of Decimal)("WriteOffLimit", ov, True)
            End If
        End Set
    End Property
    Public ReadOnly Property WriteOffLimit_Formatted As String
        Get
            Dim FormatString As String = ""
            ' When UserGetFormattedValue returns True, FormatString is returned as the finished
            ' display text; it is not used as a format pattern.
            If Not UserGetFormattedValue("WriteOffLimit", FormatString) Then
                ' The c specifier formats as currency in the current culture. For example, 12.5
                ' becomes £12.50 under en-GB and $12.50 under en-US.
                Return String.Format("{0:c}", WriteOffLimit)
            Else
                Return FormatString
            End If

        End Get
    End Property
    Public ReadOnly Property WriteOffLimit_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("WriteOffLimit", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("WriteOffLimit", "Write Off Limit")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property WriteOffLimit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("WriteOffLimit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode a zero limit is hidden, and because a missing ItemModel reads
                    ' as 0D that case is hidden too. Other modes always show the field so a value
                    ' can be entered.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If WriteOffLimit = 0D Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property WriteOffLimit_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("WriteOffLimit")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("WriteOffLimit_ToolTip", "Enter Write Off Limit")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Resolution order is the design placeholder, then GetAbbrv, then the attached LKViewModel's
    ''' AbbrvDsc. Only when no LKViewModel is attached is an abbreviation computed from DisplayName.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "AB"
            Else
                Dim Result = GetAbbrv()
                If Result = "" Then
                    If LKViewModel Is Nothing Then Result = CoreFunctions.GetAbbreviation(DisplayName) Else Result = LKViewModel.AbbrvDsc
                End If
                Return Result
            End If
        End Get
    End Property


    ''' <summary>
    ''' A non-empty name from GetDisplayName wins. Otherwise BusinessName is used, with Nothing
    ''' mapped to "", so the result is never Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Dim DN = GetDisplayName()
            If DN = "" Then
                DN = If(BusinessName Is Nothing, "", BusinessName)
            End If
            Return DN
        End Get
    End Property
    ''' <summary>
    ''' The record identifier of this view model is its Configuration value, so setting the ID
    ''' writes straight into that property.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Me.Configuration = ID
    End Sub
    ''' <summary>
    ''' Performs none of the root, parent or InitialiseViewModel setup that the other constructor
    ''' does.
    ''' </summary>
    Sub New()

    End Sub
    Sub New(RootViewModel As IUpdateableViewModel,
      ParentViewModel As IUpdateableViewModel,
      Optional ComplexViewModel As Boolean = True)
        ' Root, parent and the complex flag are assigned before InitialiseViewModel, so they are
        ' already in place when initialisation runs.
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Lookup lists are plain auto-properties assigned from outside. Each Available property
    ''' returns Nothing until its list is set, and otherwise returns FilterLookup applied to the
    ''' list under the lookup's name.
    ''' </summary>
    Public Property LanguageLK As List(Of LKLanguageViewModel)
    Public ReadOnly Property AvailableLanguageLK() As List(Of LKLanguageViewModel)
        Get
            If LanguageLK IsNot Nothing Then
                Return FilterLookup(Of LKLanguageViewModel)("Language",
                    LanguageLK)
            End If
            Return Nothing
        End Get
    End Property
    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Public ReadOnly Property AvailableServiceTypeLK() As List(Of LKServiceTypeViewModel)
        Get
            If ServiceTypeLK IsNot Nothing Then
                Return FilterLookup(Of LKServiceTypeViewModel)("ServiceType",
                    ServiceTypeLK)
            End If
            Return Nothing
        End Get
    End Property
    Public Property VATCodeLK As List(Of LKVATCodeViewModel)
    Public ReadOnly Property AvailableVATCodeLK() As List(Of LKVATCodeViewModel)
        Get

            If VATCodeLK IsNot Nothing Then
                Return FilterLookup(Of LKVATCodeViewModel)("VATCode",
                    VATCodeLK)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The value is read from the selected Language_LanguageLK. The null-conditional yields Nothing
    ''' when no language is selected, and there is no setter because the text belongs to the lookup
    ''' record.
    ''' </summary>
    <VSEditor("tblLanguage", "LanguageDsc", MaxLength:=30)> Public ReadOnly Property Language_LanguageDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LanguageDsc Value)" Else Return Language_LanguageLK?.LanguageDsc
        End Get
    End Property
    Public ReadOnly Property Language_LanguageDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Language_LanguageDsc", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("LanguageDsc", "Language")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Language_LanguageDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Language_LanguageDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' As with VATNumber, View mode hides the row when no language is selected,
                        ' because a Nothing description compares equal to "".
                        If Language_LanguageDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLanguage", "LanguageCode", MaxLength:=5)> Public ReadOnly Property Language_LanguageCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LanguageCode Value)" Else Return Language_LanguageLK?.LanguageCode
        End Get
    End Property
    Public ReadOnly Property Language_LanguageCode_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Language_LanguageCode", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("LanguageCode", "Language Code")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Language_LanguageCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Language_LanguageCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Language_LanguageCode = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Only a label and a visibility rule are defined for Language_Archive. The visibility has no
    ''' empty check, so Notspecified always shows it.
    ''' </summary>
    Public ReadOnly Property Language_Archive_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Language_Archive", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Language_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Language_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The first pupil consent's service type is read through its own lookup. It is Nothing when
    ''' none is chosen, which the _Visible check below hides in View mode.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)> Public ReadOnly Property PupilConsent1ServiceType_ServiceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeDsc Value)" Else Return PupilConsent1ServiceType_ServiceTypeLK?.ServiceTypeDsc
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_ServiceTypeDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PupilConsent1ServiceType_ServiceTypeDsc", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilConsent1ServiceType_ServiceTypeDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The title comes from the same lookup as the description, so both read Nothing together when
    ''' no service type is selected.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeTitle", MaxLength:=100)> Public ReadOnly Property PupilConsent1ServiceType_ServiceTypeTitle As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeTitle Value)" Else Return PupilConsent1ServiceType_ServiceTypeLK?.ServiceTypeTitle
        End Get
    End Property


    ''' <summary>
    ''' Public flags for changes to the two email template images, starting False. They are plain
    ''' fields, so setting them raises no change notification.
    ''' </summary>
    Public EmailTemplateImage1MediaChanged As Boolean = False
    Public EmailTemplateImage2MediaChanged As Boolean = False

    ''' <summary>
    ''' Public mutable fields holding the initial values shown. Like the flags above, changing them
    ''' raises no notification.
    ''' </summary>
    Public ResourceUserCost As Integer = 10
    Public AuditionUserCost As Integer = 15
    Public EventsUserCost As Integer = 15
    Public m_VisionAllocated As Integer = 0


    ''' <summary>
    ''' Section heading texts for the configuration screen. The _Label members are settable
    ''' auto-properties initialised with fixed English text, while the _Visible members are
    ''' read-only and always True.
    ''' </summary>
    Public Property [TeacherSettings_Heading_Label] As String = "Teacher Area"
    Public ReadOnly Property [TeacherSettings_Heading_Visible] As Boolean = True

    Public ReadOnly Property [TeacherSettings_SubHeading_Visible] As Boolean = True
    Public ReadOnly Property [TeacherSettings_SubHeading_Label] As String = "Defines the properties of Teachers"


    Public Property [PupilConsent_Heading_Label] As String = "Pupil Consent Area"
    Public ReadOnly Property [PupilConsent_Heading_Visible] As Boolean = True


    Public Property [FinancePortalArea_Heading_Label] As String = "Finance Portal Area"
    Public ReadOnly Property [FinancePortalArea_Heading_Visible] As Boolean = True


    Public Property [FinancePortalArea_SubHeading_Label] As String = "Defines the properties of the Finance Portal"
    Public ReadOnly Property [FinancePortalArea_SubHeading_Visible] As Boolean = True


    Public ReadOnly Property [EducationArea_Heading_Visible] As Boolean = True
    Public Property [EducationArea_Heading_Label] As String = "Education Area"


    Public ReadOnly Property [EducationArea_SubHeading_Visible] As Boolean = True
    Public Property [EducationArea_SubHeading_Label] As String = "Defines the area of Education, for example Music, Drama, Sport etc and also the age range of pupils"

    Public ReadOnly Property [Descriptors_Heading_Visible] As Boolean = True
    Public Property [Descriptors_Heading_Label] As String = "Descriptors"


    Public ReadOnly Property [Descriptors_SubHeading_Visible] As Boolean = True
    Public Property [Descriptors_SubHeading_Label] As String = "Names you use to describe objects refered to by the software"

    Public ReadOnly Property [GDPR_Heading_Visible] As Boolean = True
    Public Property [GDPR_Heading_Label] As String = "GDPR Settings"


    Public ReadOnly Property [GDPR_SubHeading_Visible] As Boolean = True
    Public Property [GDPR_SubHeading_Label] As String = "Settings that define your GDPR compliance"


    Public ReadOnly Property [GeneralSettings_Heading_Visible] As Boolean = True
    Public Property [GeneralSettings_Heading_Label] As String = "General Settings"


    Public ReadOnly Property [GeneralSettings_SubHeading_Visible] As Boolean = True
    Public Property [GeneralSettings_SubHeading_Label] As String = "Settings that define general use of the system"


    Public ReadOnly Property [TeacherPay_Heading_Visible] As Boolean = True
    Public Property [TeacherPay_Heading_Label] As String = "Teacher Pay and Contracts Settings"


    Public ReadOnly Property [TeacherPay_SubHeading_Visible] As Boolean = True
    Public Property [TeacherPay_SubHeading_Label] As String = "Settings that define Teacher Contracts Pay Management"


    Public ReadOnly Property [SchoolSettings_Heading_Visible] As Boolean = True
    Public Property [SchoolSettings_Heading_Label] As String = "School Settings"


    Public ReadOnly Property [SchoolSettings_SubHeading_Visible] As Boolean = True
    Public Property [SchoolSettings_SubHeading_Label] As String = "Settings that define how Schools are used"


    Public ReadOnly Property [SchoolSettings_SLASubHeading_Visible] As Boolean = True
    Public Property [SchoolSettings_SLASubHeading_Label] As String = "Defines how SLA's are managed"


    Public ReadOnly Property [FinanceEmails_Heading_Visible] As Boolean = True
    Public Property [FinanceEmails_Heading_Label] As String = "Finance Emails"


    Public ReadOnly Property [FinanceEmails_SubHeading_Visible] As Boolean = True
    Public Property [FinanceEmails_SubHeading_Label] As String = "Defines which emails to automatically send and email addresses"


    Public ReadOnly Property [FinanceInvoiceLayout_Heading_Visible] As Boolean = True
    Public Property [FinanceInvoiceLayout_Heading_Label] As String = "Invoice Layout"


    Public ReadOnly Property [FinanceInvoiceLayout_SubHeading_Visible] As Boolean = True
    Public Property [FinanceInvoiceLayout_SubHeading_Label] As String = "Defines Invoice Layout Elements "


    ''' <summary>
    ''' Subheading texts for the pupil consent slots, numbered 1 to 6, each with fixed English text.
    ''' </summary>
    Public Property [PupilConsent1Area_SubHeading_Label] As String = "Pupil Consent 1"
    Public Property [PupilConsent2Area_SubHeading_Label] As String = "Pupil Consent 2"
    Public Property [PupilConsent3Area_SubHeading_Label] As String = "Pupil Consent 3"
    Public Property [PupilConsent4Area_SubHeading_Label] As String = "Pupil Consent 4"
    Public Property [PupilConsent5Area_SubHeading_Label] As String = "Pupil Consent 5"
    Public Property [PupilConsent6Area_SubHeading_Label] As String = "Pupil Consent 6"


    ''' <summary>
    ''' Finance sub-area heading and subheading texts. Their read-only visibility flags follow as a
    ''' group and are all True.
    ''' </summary>
    Public Property [FinanceArea_Heading_Label] As String = "Finance Detail Area"
    Public Property [FinanceArea_SubHeading_Label] As String = "Defines the finance detail properties"
    Public Property [DiscountArea_Heading_Label] As String = "Discount Area"
    Public Property [DiscountArea_SubHeading_Label] As String = "Defines the rules And Values For Discounts"
    Public Property [InvoiceArea_Heading_Label] As String = "Invoice Area"
    Public Property [InvoiceArea_SubHeading_Label] As String = "Defines the properties Of Invoices"
    Public Property [PaymentArea_Heading_Label] As String = "Payment Area"
    Public Property [PaymentArea_SubHeading_Label] As String = "Defines the Payment Options"
    Public Property [FinanceEmailsArea_Heading_Label] As String = "Finance Email Area"
    Public Property [FinanceEmailsArea_SubHeading_Label] As String = "Defines the Email Options"


    Public ReadOnly Property [FinanceArea_Heading_Visible] As Boolean = True
    Public ReadOnly Property [FinanceArea_SubHeading_Visible] As Boolean = True
    Public ReadOnly Property [DiscountArea_Heading_Visible] As Boolean = True
    Public ReadOnly Property [DiscountArea_SubHeading_Visible] As Boolean = True
    Public ReadOnly Property [InvoiceArea_Heading_Visible] As Boolean = True
    Public ReadOnly Property [InvoiceArea_SubHeading_Visible] As Boolean = True
    Public ReadOnly Property [PaymentArea_Heading_Visible] As Boolean = True
    Public ReadOnly Property [PaymentArea_SubHeading_Visible] As Boolean = True
    Public ReadOnly Property [FinanceEmailsArea_Heading_Visible] As Boolean = True
    Public ReadOnly Property [FinanceEmailsArea_SubHeading_Visible] As Boolean = True


    ''' <summary>
    ''' Pupil and resource sections follow the same fixed-text and always-visible pattern as the
    ''' headings above.
    ''' </summary>
    Public Property [PupilSettings_Heading_Label] As String = "Pupil Settings"
    Public Property [PupilSettings_SubHeading_Label] As String = "Settings that define the use of Pupils"
    Public ReadOnly Property [PupilSettings_Heading_Visible] As Boolean = True
    Public ReadOnly Property [PupilSettings_SubHeading_Visible] As Boolean = True


    Public Property [ResourceSettings_Heading_Label] As String = "Resource Settings"
    Public Property [ResourceSettings_SubHeading_Label] As String = "Settings that define the use of Resources"
    Public ReadOnly Property [ResourceSettings_Heading_Visible] As Boolean = True
    Public ReadOnly Property [ResourceSettings_SubHeading_Visible] As Boolean = True


    ''' <summary>
    ''' These initialisers call XperiosLanguage when the instance is constructed. The text reflects
    ''' the language active at that moment and is not re-read later, with the English text as the
    ''' fallback.
    ''' </summary>
    Public Property [APIKey_Heading_Label] As String = XperiosLanguage.GetLanguageString("APIKey_Heading", "API Keys")
    Public ReadOnly Property [APIKey_Heading_Visible] As Boolean = True


    Public Property [ExternalCalendar_Heading_Label] As String = XperiosLanguage.GetLanguageString("ExternalCalendar_Heading", "External Calendars")
    Public ReadOnly Property [ExternalCalendar_Heading_Visible] As Boolean = True


    Public Property [FTP_Heading_Label] As String = XperiosLanguage.GetLanguageString("FTP_Heading", "FTP Connection")
    Public ReadOnly Property [FTP_Heading_Visible] As Boolean = True



    ''' <summary>
    ''' The payment subheadings use the same construction-time lookup, separating general payment
    ''' options from those for recurring activities.
    ''' </summary>
    Public Property [PaymentArea_SubHeadingGeneral_Label] As String = XperiosLanguage.GetLanguageString("PaymentArea_SubHeadingGeneral", "General Payment Options")
    Public ReadOnly Property [PaymentArea_SubHeadingGeneral_Visible] As Boolean = True


    Public Property [PaymentArea_SubHeadingTuitionHireGroup_Label] As String = XperiosLanguage.GetLanguageString("PaymentArea_SubHeadingTuitionHireGroup", "Payment Options for Recurring Activities (Tuition, Hire, Group Membership)")
    Public ReadOnly Property [PaymentArea_SubHeadingTuitionHireGroup_Visible] As Boolean = True


End Class
