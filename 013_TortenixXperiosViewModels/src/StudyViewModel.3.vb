' Exposes the study's service type as read-only display members for the UI. For each field there
' is a value, a localized label and a visibility flag, and the category also has formatted text.
' Values are read through the ServiceType_ServiceTypeLK lookup with null-conditional access, so a
' study without a service type gives Nothing for strings and zero, empty or False for value types;
' design mode returns fixed placeholders instead. Labels prefer a user-defined caption and fall
' back to XperiosLanguage. Visibility asks UserCodeCheckVisibility for an explicit Hide or Show
' first, and consults ViewMode only when that is Notspecified. Nothing is cached, so every get
' recomputes from the lookup and the user hooks at that moment.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class StudyViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel

#Region "Visibilities"

    ''' <summary>
    ''' With no explicit override, this flag is True in every view mode except Details, where it
    ''' depends on whether AcademicYear_OpenIndividualApplicationInvoicing holds a value.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Visible As Boolean
        Get
            ' An explicit setting from UserCodeCheckVisibility always wins over the view-mode rule
            ' below: Hide returns False and Show returns True, whatever the data holds.
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Notspecified means no override exists for this key, so the decision falls to the
                ' current ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' HasValue hides an unset value in Details. For example, a study whose
                            ' invoicing value is Nothing gets False here and shows no empty row,
                            ' while an edit-style view still gets True from Case Else.
                            Return AcademicYear_OpenIndividualApplicationInvoicing.HasValue
                        Case Else
                            Return True
                    End Select
                ' Any CheckVisibilityEnum value other than the three handled above hides the
                ' field, and every _Visible property in this class repeats this fallback.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Label for the archive action, resolved on every get with no caching.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Archive_Label As String
        Get
            Dim retVar As String = ""
            ' retVar starts as "" and is passed to UserGetLabelDsc. When that call returns True,
            ' whatever it left in retVar is returned unchanged.
            If Not UserGetLabelDsc("AcademicYear_Archive", retVar) Then
                ' Reached only when UserGetLabelDsc returns False. The text then comes from
                ' XperiosLanguage under the key "Archive", with the English text passed alongside
                ' it.
                retVar = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return retVar
        End Get
    End Property

    ''' <summary>
    ''' Archive visibility never depends on data: without an override it is True in every view mode.
    ''' It is False only for an explicit Hide or an unhandled enum value.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This inner Select has only Case Else, so ViewMode cannot change the result
                    ' here; the same shape recurs for the other fields that have no emptiness
                    ' test.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tagged with VSEditor, naming the ServiceTypeDsc column of tblServiceType and a MaxLength of
    ''' 100. The getter itself only reads and never writes back.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeDsc As String
        Get
            Dim retVar As String
            ' Under Bootstrapper.IsDesignMode the lookup is never touched and a bracketed
            ' placeholder is returned. Because the placeholder is not "", the matching _Visible
            ' check shows the field in a Details design preview.
            If Bootstrapper.IsDesignMode Then
                retVar = "(ServiceTypeDsc Value)"
            Else
                ' The ?. operator yields Nothing when ServiceType_ServiceTypeLK is Nothing, so a
                ' study with no service type returns Nothing instead of throwing.
                retVar = ServiceType_ServiceTypeLK?.ServiceTypeDsc
            End If
            Return retVar
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeDsc_Label As String
        Get
            Dim retVar As String = ""
            ' The override key is the prefixed "ServiceType_ServiceTypeDsc", while the
            ' XperiosLanguage key is the bare "ServiceTypeDsc". A custom caption must be stored
            ' under the prefixed form to take effect.
            If Not UserGetLabelDsc("ServiceType_ServiceTypeDsc", retVar) Then
                retVar = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return retVar
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible As Boolean
        Get
            ' Each _Visible getter reads its value property again, so in Details mode one
            ' visibility check performs a fresh lookup read.
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' VB string comparison treats Nothing as equal to "". A missing
                            ' service type and an empty description both give False here; for
                            ' example, a lookup of Nothing gives a value of Nothing, Nothing <> ""
                            ' is False, and the field is hidden.
                            Return ServiceType_ServiceTypeDsc <> ""
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same read-only pattern as the description, bound to the ServiceTypeTitle column with a
    ''' MaxLength of 100.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeTitle", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeTitle As String
        Get
            Dim retVar As String
            If Bootstrapper.IsDesignMode Then
                retVar = "(ServiceTypeTitle Value)"
            Else
                ' Returns Nothing when the study has no service type, and that Nothing is hidden
                ' in Details by the check below.
                retVar = ServiceType_ServiceTypeLK?.ServiceTypeTitle
            End If
            Return retVar
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeTitle_Label As String
        Get
            Dim retVar As String = ""
            If Not UserGetLabelDsc("ServiceType_ServiceTypeTitle", retVar) Then
                retVar = XperiosLanguage.GetLanguageString("ServiceTypeTitle", "Service Type Title")
            End If
            Return retVar
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' Only an exact empty string or Nothing hides the title. A title of a
                            ' single space is not "" and stays visible in Details.
                            Return ServiceType_ServiceTypeTitle <> ""
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Sub-title value, read with the same design-mode placeholder and ?. fallback as the title.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeSubTitle", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeSubTitle As String
        Get
            Dim retVar As String
            If Bootstrapper.IsDesignMode Then
                retVar = "(ServiceTypeSubTitle Value)"
            Else
                ' Nothing when ServiceType_ServiceTypeLK is Nothing.
                retVar = ServiceType_ServiceTypeLK?.ServiceTypeSubTitle
            End If
            Return retVar
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Label As String
        Get
            Dim retVar As String = ""
            If Not UserGetLabelDsc("ServiceType_ServiceTypeSubTitle", retVar) Then
                retVar = XperiosLanguage.GetLanguageString("ServiceTypeSubTitle", "Service Type Sub Title")
            End If
            Return retVar
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeSubTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' Hidden in Details only when the sub-title is Nothing or "".
                            Return ServiceType_ServiceTypeSubTitle <> ""
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Category is a Byte, so it can never be Nothing, and the formatted property below turns it
    ''' into display text.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ServiceType_ServiceTypeCategory As Byte
        Get
            Dim retVar As Byte
            If Bootstrapper.IsDesignMode Then
                ' The design-mode category is 1, so a designer preview of the formatted text looks
                ' up the enum entry whose numeric value is 1.
                retVar = 1
            Else
                ' ?. on a Byte member gives a nullable Byte, and the two-argument If replaces
                ' Nothing with 0. A study without a service type therefore reads as category 0,
                ' which cannot be told apart from a stored 0.
                retVar = If(ServiceType_ServiceTypeLK?.ServiceTypeCategory, CByte(0))
            End If
            Return retVar
        End Get
    End Property

    ''' <summary>
    ''' Display text for the category, taken from a user override when one exists, otherwise from
    ''' the ServiceTypeCategoryEnum entry that matches the stored byte.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted As String
        Get
            Dim retVar As String = ""
            ' UserGetFormattedValue is tried first with the same key as the value. When it returns
            ' True, its text is used and the enum list is never built.
            If Not UserGetFormattedValue("ServiceType_ServiceTypeCategory", retVar) Then
                ' The list of enum members and their texts is rebuilt from
                ' CoreFunctions.GetEnumList on every get.
                Dim enumList As List(Of KeyValuePair(Of ServiceTypeModel.ServiceTypeCategoryEnum, String)) = CoreFunctions.GetEnumList(Of ServiceTypeModel.ServiceTypeCategoryEnum)()
                ' Each key goes through CInt and is compared with the Byte widened to Integer, so
                ' a category of 2 matches the member whose value is 2. If nothing matches,
                ' FirstOrDefault returns a default KeyValuePair whose Value is Nothing, so the
                ' result is Nothing rather than an exception. Sorting by text happens before
                ' filtering, so if several entries share a key, the text that sorts first wins.
                retVar = enumList.OrderBy(Function(x) x.Value).Where(Function(x) CInt(x.Key) = ServiceType_ServiceTypeCategory).FirstOrDefault().Value
            End If
            Return retVar
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeCategory_Label As String
        Get
            Dim retVar As String = ""
            If Not UserGetLabelDsc("ServiceType_ServiceTypeCategory", retVar) Then
                retVar = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return retVar
        End Get
    End Property

    ''' <summary>
    ''' There is no emptiness test for the category: with no override it is shown in every view
    ''' mode, even when the value is 0.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Long free-text description, bound to ServiceTypeFullDsc with a MaxLength of 10000.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeFullDsc", MaxLength:=10000)>
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc As String
        Get
            Dim retVar As String
            If Bootstrapper.IsDesignMode Then
                retVar = "(ServiceTypeFullDsc Value)"
            Else
                ' Nothing when the study has no service type.
                retVar = ServiceType_ServiceTypeLK?.ServiceTypeFullDsc
            End If
            Return retVar
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Label As String
        Get
            Dim retVar As String = ""
            If Not UserGetLabelDsc("ServiceType_ServiceTypeFullDsc", retVar) Then
                ' The English text passed here is "Service Type Full", not "Service Type Full
                ' Description".
                retVar = XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
            End If
            Return retVar
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' Hidden in Details when the full description is Nothing or "".
                            Return ServiceType_ServiceTypeFullDsc <> ""
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LedgerCode is a non-nullable Guid, so "no ledger" can only appear as Guid.Empty, never as
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "LedgerCode")>
    Public ReadOnly Property ServiceType_LedgerCode As Guid
        Get
            Dim retVar As Guid
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed GUID parsed from a constant string on every get; the
                ' lookup is not read.
                retVar = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' If replaces a missing lookup with Guid.Empty, so a study without a service type
                ' and a stored empty GUID look the same to callers.
                retVar = If(ServiceType_ServiceTypeLK?.LedgerCode, Guid.Empty)
            End If
            Return retVar
        End Get
    End Property

    Public ReadOnly Property ServiceType_LedgerCode_Label As String
        Get
            Dim retVar As String = ""
            If Not UserGetLabelDsc("ServiceType_LedgerCode", retVar) Then
                retVar = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return retVar
        End Get
    End Property

    ''' <summary>
    ''' Ledger code visibility has no Details emptiness check, so the field is shown even when the
    ''' value is Guid.Empty.
    ''' </summary>
    Public ReadOnly Property ServiceType_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Department is a nullable Guid, unlike LedgerCode, so an absent department stays Nothing
    ''' instead of being coalesced.
    ''' </summary>
    <VSEditor("tblServiceType", "Department")>
    Public ReadOnly Property ServiceType_Department As Guid?
        Get
            Dim retVar As Guid?
            If Bootstrapper.IsDesignMode Then
                ' Assigning the parsed constant makes HasValue True in design mode, so the Details
                ' check below shows the field in previews.
                retVar = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when either the lookup or its Department is Nothing; both cases hide the
                ' field in Details.
                retVar = ServiceType_ServiceTypeLK?.Department
            End If
            Return retVar
        End Get
    End Property

    Public ReadOnly Property ServiceType_Department_Label As String
        Get
            Dim retVar As String = ""
            If Not UserGetLabelDsc("ServiceType_Department", retVar) Then
                retVar = XperiosLanguage.GetLanguageString("Department", "Department")
            End If
            Return retVar
        End Get
    End Property

    Public ReadOnly Property ServiceType_Department_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Department")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' HasValue is the only test here, so any non-null GUID counts as
                            ' present.
                            Return ServiceType_Department.HasValue
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Terms-and-conditions link, bound to TermsAndConditionsURL with a MaxLength of 200. The
    ''' stored text is returned as-is, with no format check in this getter.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=200)>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL As String
        Get
            Dim retVar As String
            If Bootstrapper.IsDesignMode Then
                retVar = "(TermsAndConditionsURL Value)"
            Else
                ' Nothing when the study has no service type.
                retVar = ServiceType_ServiceTypeLK?.TermsAndConditionsURL
            End If
            Return retVar
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label As String
        Get
            Dim retVar As String = ""
            If Not UserGetLabelDsc("ServiceType_TermsAndConditionsURL", retVar) Then
                retVar = XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
            End If
            Return retVar
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditionsURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' An empty or missing URL hides the field in Details; other view modes
                            ' show it regardless.
                            Return ServiceType_TermsAndConditionsURL <> ""
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Full terms text, bound to TermsAndConditions with a MaxLength of 10000.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
    Public ReadOnly Property ServiceType_TermsAndConditions As String
        Get
            Dim retVar As String
            If Bootstrapper.IsDesignMode Then
                retVar = "(TermsAndConditions Value)"
            Else
                ' Nothing when ServiceType_ServiceTypeLK is Nothing.
                retVar = ServiceType_ServiceTypeLK?.TermsAndConditions
            End If
            Return retVar
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditions_Label As String
        Get
            Dim retVar As String = ""
            If Not UserGetLabelDsc("ServiceType_TermsAndConditions", retVar) Then
                retVar = XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")
            End If
            Return retVar
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' Hidden in Details when the terms are Nothing or "".
                            Return ServiceType_TermsAndConditions <> ""
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Sender address text, bound to FromEmail with a MaxLength of 128. The value is passed through
    ''' unchanged, and no address format is checked here.
    ''' </summary>
    <VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_FromEmail As String
        Get
            Dim retVar As String
            If Bootstrapper.IsDesignMode Then
                retVar = "(FromEmail Value)"
            Else
                ' Nothing when the study has no service type.
                retVar = ServiceType_ServiceTypeLK?.FromEmail
            End If
            Return retVar
        End Get
    End Property

    Public ReadOnly Property ServiceType_FromEmail_Label As String
        Get
            Dim retVar As String = ""
            If Not UserGetLabelDsc("ServiceType_FromEmail", retVar) Then
                retVar = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
            End If
            Return retVar
        End Get
    End Property

    Public ReadOnly Property ServiceType_FromEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_FromEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' Hidden in Details only when the address is Nothing or "".
                            Return ServiceType_FromEmail <> ""
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reply address text, bound to ReplyEmail with a MaxLength of 128 and read the same way as
    ''' FromEmail.
    ''' </summary>
    <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_ReplyEmail As String
        Get
            Dim retVar As String
            If Bootstrapper.IsDesignMode Then
                retVar = "(ReplyEmail Value)"
            Else
                ' Nothing when the study has no service type.
                retVar = ServiceType_ServiceTypeLK?.ReplyEmail
            End If
            Return retVar
        End Get
    End Property

    Public ReadOnly Property ServiceType_ReplyEmail_Label As String
        Get
            Dim retVar As String = ""
            If Not UserGetLabelDsc("ServiceType_ReplyEmail", retVar) Then
                retVar = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            End If
            Return retVar
        End Get
    End Property

    Public ReadOnly Property ServiceType_ReplyEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ReplyEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' Hidden in Details when the reply address is Nothing or "".
                            Return ServiceType_ReplyEmail <> ""
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Enquiry telephone text, bound to EnquiryTelNo with a MaxLength of 30 and returned as stored
    ''' text, not as a number.
    ''' </summary>
    <VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
    Public ReadOnly Property ServiceType_EnquiryTelNo As String
        Get
            Dim retVar As String
            If Bootstrapper.IsDesignMode Then
                retVar = "(EnquiryTelNo Value)"
            Else
                ' Nothing when ServiceType_ServiceTypeLK is Nothing.
                retVar = ServiceType_ServiceTypeLK?.EnquiryTelNo
            End If
            Return retVar
        End Get
    End Property

    Public ReadOnly Property ServiceType_EnquiryTelNo_Label As String
        Get
            Dim retVar As String = ""
            If Not UserGetLabelDsc("ServiceType_EnquiryTelNo", retVar) Then
                retVar = XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
            End If
            Return retVar
        End Get
    End Property

    Public ReadOnly Property ServiceType_EnquiryTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EnquiryTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' Hidden in Details when the number is Nothing or "".
                            Return ServiceType_EnquiryTelNo <> ""
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag value read from OfferDiscountCodes. As a Boolean it has no "unset" state once it
    ''' reaches the UI.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferDiscountCodes")>
    Public ReadOnly Property ServiceType_OfferDiscountCodes As Boolean
        Get
            Dim retVar As Boolean
            If Bootstrapper.IsDesignMode Then
                ' The design-mode value is False, unlike the Byte fields, which use 1.
                retVar = False
            Else
                ' A missing service type reads as False, the same as a service type that stores
                ' False.
                retVar = If(ServiceType_ServiceTypeLK?.OfferDiscountCodes, False)
            End If
            Return retVar
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferDiscountCodes_Label As String
        Get
            Dim retVar As String = ""
            If Not UserGetLabelDsc("ServiceType_OfferDiscountCodes", retVar) Then
                retVar = XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
            End If
            Return retVar
        End Get
    End Property

    ''' <summary>
    ''' No emptiness test applies to a Boolean: with no override the flag is shown in every view
    ''' mode, whether True or False.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Count value from DaysOffersOpen held as a Byte, so it ranges from 0 to 255.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysOffersOpen")>
    Public ReadOnly Property ServiceType_DaysOffersOpen As Byte
        Get
            Dim retVar As Byte
            If Bootstrapper.IsDesignMode Then
                ' The design-mode value is 1.
                retVar = 1
            Else
                ' A missing service type reads as 0 days, which cannot be told apart from a stored
                ' 0.
                retVar = If(ServiceType_ServiceTypeLK?.DaysOffersOpen, CByte(0))
            End If
            Return retVar
        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysOffersOpen_Label As String
        Get
            Dim retVar As String = ""
            If Not UserGetLabelDsc("ServiceType_DaysOffersOpen", retVar) Then
                retVar = XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")
            End If
            Return retVar
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode without an override, including when the value is 0.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysOffersOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysOffersOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free text bound to OfferOpenPeriodText with a MaxLength of 4000.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferOpenPeriodText As String
        Get
            Dim retVar As String
            If Bootstrapper.IsDesignMode Then
                retVar = "(OfferOpenPeriodText Value)"
            Else
                ' Nothing when the study has no service type.
                retVar = ServiceType_ServiceTypeLK?.OfferOpenPeriodText
            End If
            Return retVar
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Label As String
        Get
            Dim retVar As String = ""
            If Not UserGetLabelDsc("ServiceType_OfferOpenPeriodText", retVar) Then
                retVar = XperiosLanguage.GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")
            End If
            Return retVar
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' Hidden in Details when the text is Nothing or "".
                            Return ServiceType_OfferOpenPeriodText <> ""
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte value from OfferNotificationFrequency. This class does not format it; callers see only
    ''' the raw number.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferNotificationFrequency")>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency As Byte
        Get
            Dim retVar As Byte
            If Bootstrapper.IsDesignMode Then
                retVar = 1
            Else
                ' A missing service type reads as 0 through the If fallback.
                retVar = If(ServiceType_ServiceTypeLK?.OfferNotificationFrequency, CByte(0))
            End If
            Return retVar
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Label As String
        Get
            Dim retVar As String = ""
            If Not UserGetLabelDsc("ServiceType_OfferNotificationFrequency", retVar) Then
                retVar = XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")
            End If
            Return retVar
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode without an override, since a Byte has no empty state to test.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferNotificationFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Count value from DaysInvitesOpen, a Byte from 0 to 255, read the same way as DaysOffersOpen.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysInvitesOpen")>
    Public ReadOnly Property ServiceType_DaysInvitesOpen As Byte
        Get
            Dim retVar As Byte
            If Bootstrapper.IsDesignMode Then
                retVar = 1
            Else
                ' A missing service type reads as 0.
                retVar = If(ServiceType_ServiceTypeLK?.DaysInvitesOpen, CByte(0))
            End If
            Return retVar
        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysInvitesOpen_Label As String
        Get
            Dim retVar As String = ""
            If Not UserGetLabelDsc("ServiceType_DaysInvitesOpen", retVar) Then
                retVar = XperiosLanguage.GetLanguageString("DaysInvitesOpen", "Days Invites Open")
            End If
            Return retVar
        End Get
    End Property

    ''' <summary>
    ''' With no override it is visible in every view mode, even when the value is 0.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysInvitesOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysInvitesOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free text bound to InviteOpenPeriodText with a MaxLength of 4000.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText As String
        Get
            Dim retVar As String
            If Bootstrapper.IsDesignMode Then
                retVar = "(InviteOpenPeriodText Value)"
            Else
                ' Nothing when ServiceType_ServiceTypeLK is Nothing.
                retVar = ServiceType_ServiceTypeLK?.InviteOpenPeriodText
            End If
            Return retVar
        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Label As String
        Get
            Dim retVar As String = ""
            If Not UserGetLabelDsc("ServiceType_InviteOpenPeriodText", retVar) Then
                ' Used only when UserGetLabelDsc finds no caption under
                ' "ServiceType_InviteOpenPeriodText"; the language key is the bare
                ' "InviteOpenPeriodText".
                retVar = XperiosLanguage.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")
            End If
            Return retVar
        End Get
    End Property

#End Region

End Class
