' Exposes fields of the service type held by the PupilConsent3ServiceType and
' PupilConsent4ServiceType lookups as read-only properties on the configuration view model. Most
' fields come as a trio: a value, a caption and a visibility flag. Value getters read through the
' LKServiceTypeViewModel returned by the matching ServiceTypeLK property and take a Nothing branch
' when that lookup is absent. Caption getters try UserGetLabelDsc before XperiosLanguage, and
' visibility getters try UserCodeCheckVisibility before consulting ViewMode. The class keeps no
' state here, so every read recomputes from the current lookup and mode.
Imports System.ComponentModel.DataAnnotations
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.ServiceTypeModel
Imports Tortenix.Xperios.Models.ImplementationPlanActivityModel
Imports Tortenix.Xperios.DataProxy.ConfigurationDataProxy
Imports Tortenix.Xperios.Core.CoreFunctions


Partial Public Class ConfigurationViewModel

#Region " ':Parent Properties"
#End Region
#Region " ':Dependent Properties"

    ''' <summary>
    ''' Only the visibility of PupilConsent3ServiceType_InvoiceFrom is defined at this point. It
    ''' follows the same order as every other flag in this region: the user rule first, then
    ''' ViewMode, then for some fields whether the value is present.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_InvoiceFrom_Visible As Boolean
        Get
            ' UserCodeCheckVisibility is keyed by the full prefixed property name, so rules for
            ' the third and fourth lookups are separate even when the column is the same. Hide and
            ' Show end the decision outright and ViewMode is never read.
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_InvoiceFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Reached only when no user rule exists. In View mode a missing value hides
                    ' the field; in any other mode the field shows, so an empty value can still be
                    ' filled in. Example: ViewMode View with InvoiceFrom Nothing gives False, and
                    ' the same value in another mode gives True.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If PupilConsent3ServiceType_InvoiceFrom Is Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
                ' Any CheckVisibilityEnum value other than the three handled above hides the field
                ' rather than showing it.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute pairs this property with the ProgressActivitiesToNewActivityPlan column of
    ''' tblServiceType. The getter does not store anything; it mirrors whatever the
    ''' PupilConsent3ServiceType lookup currently holds.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesToNewActivityPlan")>
    Public ReadOnly Property PupilConsent3ServiceType_ProgressActivitiesToNewActivityPlan As Boolean
        Get
            ' In a Boolean property, Return Nothing yields False. Design mode therefore reads as
            ' an unchecked flag without ever touching the lookup.
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim ivm As LKServiceTypeViewModel = PupilConsent3ServiceType_ServiceTypeLK
            ' The If operator's Nothing branch keeps a missing lookup from being dereferenced, so
            ' reading this flag before a service type is linked does not raise an exception.
            Return If(ivm Is Nothing, Nothing, ivm.ProgressActivitiesToNewActivityPlan)
        End Get
    End Property
    ''' <summary>
    ''' UserGetLabelDsc fills _label by reference and returns True when an override exists for the
    ''' prefixed name. Otherwise the language entry is looked up by the bare column name, which
    ''' every prefix showing this column shares, with an English caption passed alongside.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_ProgressActivitiesToNewActivityPlan_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("PupilConsent3ServiceType_ProgressActivitiesToNewActivityPlan", _label) Then Return XperiosLanguage.GetLanguageString("ProgressActivitiesToNewActivityPlan", "Progress Activities To New Activity Plan")
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' The inner Select has only Case Else, so with no user rule this flag shows in every ViewMode.
    ''' A Boolean cannot be tested with Is Nothing, so there is no empty-value check to make for it.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_ProgressActivitiesToNewActivityPlan_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_ProgressActivitiesToNewActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' No value property for Archive appears in this region. Only its caption and visibility are
    ''' defined, using the same override-then-language-entry order as the other captions.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_Archive_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("PupilConsent3ServiceType_Archive", _label) Then Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' With no user rule set, Archive shows in every ViewMode. This matches the other flag-style
    ''' fields, which have no empty state to hide on.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' From here on, every value reads PupilConsent4ServiceType_ServiceTypeLK instead of the third
    ''' lookup. The attribute carries MaxLength 100 alongside the tblServiceType column name.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property PupilConsent4ServiceType_ServiceTypeDsc As String
        Get
            ' Design mode returns a literal naming the column, so a designer shows readable text
            ' without a lookup being loaded.
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeDsc Value)"
            Dim ivm As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
            ' A missing lookup returns a Nothing string. VB's = operator treats Nothing and an
            ' empty string as equal, and the View-mode check below depends on that.
            Return If(ivm Is Nothing, Nothing, ivm.ServiceTypeDsc)
        End Get
    End Property
    Public ReadOnly Property PupilConsent4ServiceType_ServiceTypeDsc_Label As String
        Get
            Dim _label As String = ""
            ' If there is no override, the ServiceTypeDsc entry is used with the caption Service
            ' Type. The prefixed name is used only for the override lookup and never for the
            ' language key.
            If Not UserGetLabelDsc("PupilConsent4ServiceType_ServiceTypeDsc", _label) Then Return XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            Return _label
        End Get
    End Property
    Public ReadOnly Property PupilConsent4ServiceType_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Example: with no lookup, the description is Nothing, Nothing = "" is
                            ' True, and the field hides in View mode. The same value in another
                            ' ViewMode shows, so it can still be edited.
                            If PupilConsent4ServiceType_ServiceTypeDsc = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The title mirrors the lookup's ServiceTypeTitle with MaxLength 100. It shares the same
    ''' lookup read as the description, so both change together when the linked service type
    ''' changes.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeTitle", MaxLength:=100)>
    Public ReadOnly Property PupilConsent4ServiceType_ServiceTypeTitle As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeTitle Value)"
            Dim ivm As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
            Return If(ivm Is Nothing, Nothing, ivm.ServiceTypeTitle)
        End Get
    End Property
    Public ReadOnly Property PupilConsent4ServiceType_ServiceTypeTitle_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("PupilConsent4ServiceType_ServiceTypeTitle", _label) Then Return XperiosLanguage.GetLanguageString("ServiceTypeTitle", "Service Type Title")
            Return _label
        End Get
    End Property
    Public ReadOnly Property PupilConsent4ServiceType_ServiceTypeTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_ServiceTypeTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Only an unset or zero-length title hides in View mode. A title made
                            ' of a single space does not equal an empty string, so it still shows.
                            If PupilConsent4ServiceType_ServiceTypeTitle = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The subtitle follows the title pattern exactly: a design-mode literal, a Nothing string when
    ''' no lookup is linked, and MaxLength 100 in the attribute.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeSubTitle", MaxLength:=100)>
    Public ReadOnly Property PupilConsent4ServiceType_ServiceTypeSubTitle As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeSubTitle Value)"
            Dim ivm As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
            Return If(ivm Is Nothing, Nothing, ivm.ServiceTypeSubTitle)
        End Get
    End Property
    Public ReadOnly Property PupilConsent4ServiceType_ServiceTypeSubTitle_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("PupilConsent4ServiceType_ServiceTypeSubTitle", _label) Then Return XperiosLanguage.GetLanguageString("ServiceTypeSubTitle", "Service Type Sub Title")
            Return _label
        End Get
    End Property
    Public ReadOnly Property PupilConsent4ServiceType_ServiceTypeSubTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_ServiceTypeSubTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' The subtitle is hidden independently of the title. In View mode a
                            ' service type with a title but no subtitle shows only the title.
                            If PupilConsent4ServiceType_ServiceTypeSubTitle = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The category is a Byte, so it ranges from 0 to 255. Design mode returns 1, and otherwise the
    ''' value is taken from the lookup's ServiceTypeCategory.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property PupilConsent4ServiceType_ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim ivm As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
            Return If(ivm Is Nothing, Nothing, ivm.ServiceTypeCategory)
        End Get
    End Property
    Public ReadOnly Property PupilConsent4ServiceType_ServiceTypeCategory_Formatted As String
        Get
            Dim _formatted As String = ""
            ' Without an override, the category number is compared with the Key of each entry from
            ' GetEnumList for ServiceTypeCategoryEnum, and that entry's Value is returned as the
            ' display text. Ordering by Value before filtering means that if several entries
            ' shared one Key, the lowest Value would be chosen. Example: category 2 returns the
            ' Value of the entry keyed 2.
            If Not UserGetFormattedValue("PupilConsent4ServiceType_ServiceTypeCategory", _formatted) Then Return GetEnumList(Of ServiceTypeModel.ServiceTypeCategoryEnum)().OrderBy(Function(x) x.Value).Where(Function(x) x.Key = PupilConsent4ServiceType_ServiceTypeCategory).FirstOrDefault().Value
            Return _formatted
        End Get
    End Property
    Public ReadOnly Property PupilConsent4ServiceType_ServiceTypeCategory_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("PupilConsent4ServiceType_ServiceTypeCategory", _label) Then Return XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' A Byte has no empty state, so with no user rule the category shows in every ViewMode,
    ''' including View.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The full description allows up to 10000 characters in the attribute, far more than the 100
    ''' allowed for the short description above it.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeFullDsc", MaxLength:=10000)>
    Public ReadOnly Property PupilConsent4ServiceType_ServiceTypeFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeFullDsc Value)"
            Dim ivm As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
            Return If(ivm Is Nothing, Nothing, ivm.ServiceTypeFullDsc)
        End Get
    End Property
    Public ReadOnly Property PupilConsent4ServiceType_ServiceTypeFullDsc_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("PupilConsent4ServiceType_ServiceTypeFullDsc", _label) Then Return XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
            Return _label
        End Get
    End Property
    Public ReadOnly Property PupilConsent4ServiceType_ServiceTypeFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_ServiceTypeFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Long free text follows the same View-mode rule as the short strings:
                            ' a Nothing or zero-length value hides the field when no user rule
                            ' applies.
                            If PupilConsent4ServiceType_ServiceTypeFullDsc = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The ledger code is a non-nullable Guid, so it always carries some value. The attribute gives
    ''' no MaxLength because none applies to a Guid.
    ''' </summary>
    <VSEditor("tblServiceType", "LedgerCode")>
    Public ReadOnly Property PupilConsent4ServiceType_LedgerCode As Guid
        Get
            ' Design mode returns a Guid parsed from a fixed literal, which keeps the designer
            ' independent of any lookup.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim ivm As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
            Return If(ivm Is Nothing, Nothing, ivm.LedgerCode)
        End Get
    End Property
    Public ReadOnly Property PupilConsent4ServiceType_LedgerCode_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("PupilConsent4ServiceType_LedgerCode", _label) Then Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' A non-nullable Guid cannot be tested with Is Nothing, so with no user rule the ledger code
    ''' shows in every ViewMode.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Department is declared as Guid?, so unlike the ledger code this property's type allows a
    ''' value with nothing set in it.
    ''' </summary>
    <VSEditor("tblServiceType", "Department")>
    Public ReadOnly Property PupilConsent4ServiceType_Department As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim ivm As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
            Return If(ivm Is Nothing, Nothing, ivm.Department)
        End Get
    End Property
    Public ReadOnly Property PupilConsent4ServiceType_Department_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("PupilConsent4ServiceType_Department", _label) Then Return XperiosLanguage.GetLanguageString("Department", "Department")
            Return _label
        End Get
    End Property
    Public ReadOnly Property PupilConsent4ServiceType_Department_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_Department")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Is Nothing on the Guid? is true only when it holds no value. In View
                            ' mode with no user rule, that hides the department; any value that is
                            ' present shows.
                            If PupilConsent4ServiceType_Department Is Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The terms URL is a plain string capped at 200 characters in the attribute. Nothing here
    ''' checks that it is a well-formed URL.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=200)>
    Public ReadOnly Property PupilConsent4ServiceType_TermsAndConditionsURL As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TermsAndConditionsURL Value)"
            Dim ivm As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
            Return If(ivm Is Nothing, Nothing, ivm.TermsAndConditionsURL)
        End Get
    End Property
    Public ReadOnly Property PupilConsent4ServiceType_TermsAndConditionsURL_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("PupilConsent4ServiceType_TermsAndConditionsURL", _label) Then Return XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
            Return _label
        End Get
    End Property
    Public ReadOnly Property PupilConsent4ServiceType_TermsAndConditionsURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_TermsAndConditionsURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode, an unset URL hides the field even if the terms text
                            ' below is present; the two fields are checked separately.
                            If PupilConsent4ServiceType_TermsAndConditionsURL = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The terms text allows up to 10000 characters and is read straight from the lookup without
    ''' any HTML processing in this getter.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
    Public ReadOnly Property PupilConsent4ServiceType_TermsAndConditions As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TermsAndConditions Value)"
            Dim ivm As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
            Return If(ivm Is Nothing, Nothing, ivm.TermsAndConditions)
        End Get
    End Property
    Public ReadOnly Property PupilConsent4ServiceType_TermsAndConditions_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("PupilConsent4ServiceType_TermsAndConditions", _label) Then Return XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")
            Return _label
        End Get
    End Property
    Public ReadOnly Property PupilConsent4ServiceType_TermsAndConditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_TermsAndConditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' The terms text hides in View mode only when it is Nothing or empty.
                            ' Whitespace-only text still counts as present.
                            If PupilConsent4ServiceType_TermsAndConditions = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The sender address is capped at 128 characters in the attribute. No format check is made in
    ''' this getter.
    ''' </summary>
    <VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
    Public ReadOnly Property PupilConsent4ServiceType_FromEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FromEmail Value)"
            Dim ivm As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
            Return If(ivm Is Nothing, Nothing, ivm.FromEmail)
        End Get
    End Property
    Public ReadOnly Property PupilConsent4ServiceType_FromEmail_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("PupilConsent4ServiceType_FromEmail", _label) Then Return XperiosLanguage.GetLanguageString("FromEmail", "From Email")
            Return _label
        End Get
    End Property
    Public ReadOnly Property PupilConsent4ServiceType_FromEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_FromEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' The From and Reply addresses are hidden independently. In View mode
                            ' one can show while the other hides.
                            If PupilConsent4ServiceType_FromEmail = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The reply address mirrors the lookup's ReplyEmail and has the same 128-character cap as
    ''' FromEmail.
    ''' </summary>
    <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
    Public ReadOnly Property PupilConsent4ServiceType_ReplyEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ReplyEmail Value)"
            Dim ivm As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
            Return If(ivm Is Nothing, Nothing, ivm.ReplyEmail)
        End Get
    End Property
    Public ReadOnly Property PupilConsent4ServiceType_ReplyEmail_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("PupilConsent4ServiceType_ReplyEmail", _label) Then Return XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            Return _label
        End Get
    End Property
    Public ReadOnly Property PupilConsent4ServiceType_ReplyEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_ReplyEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If PupilConsent4ServiceType_ReplyEmail = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The enquiry phone number is stored as a string capped at 30 characters, so leading zeros and
    ''' punctuation are kept as entered.
    ''' </summary>
    <VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
    Public ReadOnly Property PupilConsent4ServiceType_EnquiryTelNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EnquiryTelNo Value)"
            Dim ivm As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
            Return If(ivm Is Nothing, Nothing, ivm.EnquiryTelNo)
        End Get
    End Property
    Public ReadOnly Property PupilConsent4ServiceType_EnquiryTelNo_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("PupilConsent4ServiceType_EnquiryTelNo", _label) Then Return XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
            Return _label
        End Get
    End Property
    Public ReadOnly Property PupilConsent4ServiceType_EnquiryTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_EnquiryTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode with no user rule, an unset phone number hides.
                            ' Example: with no lookup the value is Nothing and the field is
                            ' hidden.
                            If PupilConsent4ServiceType_EnquiryTelNo = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is a Boolean flag, so design mode's Return Nothing reads as False, the same way as the
    ''' progress flag on the third lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferDiscountCodes")>
    Public ReadOnly Property PupilConsent4ServiceType_OfferDiscountCodes As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim ivm As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
            Return If(ivm Is Nothing, Nothing, ivm.OfferDiscountCodes)
        End Get
    End Property
    Public ReadOnly Property PupilConsent4ServiceType_OfferDiscountCodes_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("PupilConsent4ServiceType_OfferDiscountCodes", _label) Then Return XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' With no user rule, the discount-code flag shows in every ViewMode, since a Boolean has no
    ''' empty state to hide on.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_OfferDiscountCodes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_OfferDiscountCodes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The value is a Byte, which caps the number of days at 255. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysOffersOpen")>
    Public ReadOnly Property PupilConsent4ServiceType_DaysOffersOpen As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim ivm As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
            Return If(ivm Is Nothing, Nothing, ivm.DaysOffersOpen)
        End Get
    End Property
    Public ReadOnly Property PupilConsent4ServiceType_DaysOffersOpen_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("PupilConsent4ServiceType_DaysOffersOpen", _label) Then Return XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' Like the category, the day count has no empty state, so with no user rule it shows in every
    ''' ViewMode.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_DaysOffersOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_DaysOffersOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The offer text is capped at 4000 characters in the attribute, which sits between the 100
    ''' allowed for short fields and the 10000 allowed for long ones.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent4ServiceType_OfferOpenPeriodText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(OfferOpenPeriodText Value)"
            Dim ivm As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
            Return If(ivm Is Nothing, Nothing, ivm.OfferOpenPeriodText)
        End Get
    End Property
    Public ReadOnly Property PupilConsent4ServiceType_OfferOpenPeriodText_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("PupilConsent4ServiceType_OfferOpenPeriodText", _label) Then Return XperiosLanguage.GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")
            Return _label
        End Get
    End Property
    Public ReadOnly Property PupilConsent4ServiceType_OfferOpenPeriodText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_OfferOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' This is the last field in the region. An unset or empty offer text
                            ' hides in View mode, matching the other string fields.
                            If PupilConsent4ServiceType_OfferOpenPeriodText = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

End Class
