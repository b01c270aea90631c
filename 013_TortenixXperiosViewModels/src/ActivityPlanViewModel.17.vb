' Exposes the fields of the service type reached through ServiceType_ServiceTypeLK as read-only
' bindable properties. Each field has a value property, a _Label property and a _Visible property,
' and the category and booking type also have a _Formatted text. Value getters return fixed
' placeholders when Bootstrapper.IsDesignMode is set. Otherwise they read the linked record
' through the null-conditional operator, so an unlinked service type gives Nothing or a converted
' default instead of a null-reference failure. Label, formatted and visibility getters first offer
' the field name to the hooks UserGetLabelDsc, UserGetFormattedValue and UserCodeCheckVisibility,
' and compute their own default only when the hook declines. Nothing is cached, so each read
' recomputes from the current linked record and ViewMode.
Imports Tortenix.Xperios.ActivityPlanSteps
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ActivityPlanViewModel

#Region "Service Type ServiceTypeCategory (Hiding, Visibility, LK Selection, Listing)"

    ''' <summary>
    ''' Display text for the category: a hook result if UserGetFormattedValue claims the field,
    ''' otherwise the text paired with the current ServiceType_ServiceTypeCategory value in the enum
    ''' list from CoreFunctions.GetEnumList.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted As String
        Get
            ' Starts empty so the hook has a defined value to work with; when the hook returns
            ' True, whatever FormattedValue holds after the call is returned unchanged.
            Dim FormattedValue As String = ""
            ' The hook key is the same field-name string the label and visibility getters use for
            ' this field; an override only applies if the caller matches that string exactly.
            If UserGetFormattedValue("ServiceType_ServiceTypeCategory", FormattedValue) = False Then

                ' The enum list is built anew on every read of this property, so nothing here
                ' depends on an earlier call.
                Dim ItemValues As List(Of KeyValuePair(Of ServiceTypeModel.ServiceTypeCategoryEnum, String)) = CoreFunctions.GetEnumList(Of ServiceTypeModel.ServiceTypeCategoryEnum)
                ' The inner query sorts the pairs by text and the outer query keeps only the pair
                ' whose key equals the current category, so if two pairs shared a key, the
                ' alphabetically first text would win. With no match, FirstOrDefault gives a
                ' default KeyValuePair, which is a structure, so .Value is Nothing rather than a
                ' null-reference failure, and the property returns Nothing.
                FormattedValue = (From t In (From ItemValue In ItemValues Order By ItemValue.Value Select ItemValue) Where t.Key = ServiceType_ServiceTypeCategory).FirstOrDefault.Value

            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Caption for the category field: a user-supplied label when UserGetLabelDsc returns True,
    ''' otherwise the XperiosLanguage string under the key ServiceTypeCategory, with the display
    ''' text passed as the second argument. Each _Label getter in this class part follows this same
    ''' two-step pattern.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The hook key carries the ServiceType_ prefix while the language key on the next line
            ' does not, so a user override and a translation are looked up under different names.
            If UserGetLabelDsc("ServiceType_ServiceTypeCategory", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility resolves in two stages: an explicit Hide or Show from UserCodeCheckVisibility is
    ''' final, and only Notspecified falls through to the ViewMode rules.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeCategory")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For the category, each listed view mode and any unlisted one returns True,
                    ' so with Notspecified the field is always shown.
                    Select Case ViewMode
                        Case ConstructionViewModeEnum.Add
                            Return True
                        Case ConstructionViewModeEnum.Modify
                            Return True
                        Case ConstructionViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any CheckVisibilityEnum result other than the three handled above hides the
                ' field.
                Case Else
                    Return False
            End Select

    End Get
    End Property

#End Region

#Region "Service Type ServiceTypeFullDsc (Hiding, Visibility, LK Selection, Listing)"

    ''' <summary>
    ''' The attribute ties the property to the ServiceTypeFullDsc column of tblServiceType with a
    ''' MaxLength of 10000; the getter itself never checks that length.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeFullDsc", MaxLength:=10000)>
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc As System.String
        Get
            ' In design mode a fixed placeholder is returned, so the designer has text to render
            ' without a linked service type.
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeFullDsc Value)"
            Else
                ' With no linked service type the null-conditional read returns Nothing, which the
                ' visibility getter below treats like an empty string.
                Return ServiceType_ServiceTypeLK?.ServiceTypeFullDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' The language key is ServiceTypeFullDsc and the display text passed with it is "Service Type
    ''' Full"; a hook label under ServiceType_ServiceTypeFullDsc replaces both.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_ServiceTypeFullDsc", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Unlike the category, this field has a content rule in Add mode in addition to the hook
    ''' result.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeFullDsc")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ConstructionViewModeEnum.Add
                            ' In VB, Nothing = "" is True for strings. An unlinked service type
                            ' (Nothing) therefore hides the field in Add mode just as an empty
                            ' description does. In Modify, ReadOnly or any other mode the field is
                            ' shown even when empty.
                            If ServiceType_ServiceTypeFullDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

    End Get
    End Property

#End Region

#Region "Service Type LedgerCode (Hiding, Visibility, LK Selection, Listing)"

    ''' <summary>
    ''' LedgerCode is exposed as a plain Guid rather than a nullable one, so the getter must turn
    ''' the lifted Nothing from the null-conditional read into a concrete value.
    ''' </summary>
    <VSEditor("tblServiceType", "LedgerCode")>
    Public ReadOnly Property ServiceType_LedgerCode As System.Guid
        Get
            ' The design-mode value is a parsed constant Guid, so the designer gets a Guid-typed
            ' value without touching ServiceType_ServiceTypeLK.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' With no service type linked, Guid.Empty is returned.
                Return If(ServiceType_ServiceTypeLK?.LedgerCode, Guid.Empty)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the ledger code, with the key LedgerCode and the display text "Ledger Code" as
    ''' the fallback pair.
    ''' </summary>
    Public ReadOnly Property ServiceType_LedgerCode_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_LedgerCode", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' LedgerCode has no Add-mode emptiness rule. With Notspecified it is shown in every view mode,
    ''' even when no service type is linked and the value is Guid.Empty.
    ''' </summary>
    Public ReadOnly Property ServiceType_LedgerCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_LedgerCode")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ConstructionViewModeEnum.Add
                            Return True
                        Case ConstructionViewModeEnum.Modify
                            Return True
                        Case ConstructionViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

    End Get
    End Property

#End Region

#Region "Service Type Department (Hiding, Visibility, LK Selection, Listing)"

    ''' <summary>
    ''' Department stays nullable, so an unlinked service type surfaces as Nothing rather than a
    ''' default Guid, and the visibility getter can test HasValue.
    ''' </summary>
    <VSEditor("tblServiceType", "Department")>
    Public ReadOnly Property ServiceType_Department As System.Nullable(Of System.Guid)
        Get
            ' Because the design-mode value is a real Guid, HasValue is True under the designer,
            ' and the Add-mode rule below keeps the field visible there.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The null-conditional read lifts to Nullable(Of Guid); Nothing here means no
                ' linked service type or no department on it.
                Return ServiceType_ServiceTypeLK?.Department
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the department, resolved through the same hook-then-language order as the other
    ''' labels.
    ''' </summary>
    Public ReadOnly Property ServiceType_Department_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_Department", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Department", "Department")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' The Add-mode rule here tests HasValue instead of comparing with an empty string, because the
    ''' value is a nullable Guid.
    ''' </summary>
    Public ReadOnly Property ServiceType_Department_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Department")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ConstructionViewModeEnum.Add
                            ' Example: with no linked service type, ServiceType_Department is
                            ' Nothing, HasValue is False and the field is hidden in Add mode; in
                            ' Modify it would still show.
                            If Not ServiceType_Department.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

    End Get
    End Property

#End Region

#Region "Service Type TermsAndConditionsURL (Hiding, Visibility, LK Selection, Listing)"

    ''' <summary>
    ''' The column is declared with MaxLength 200, and the text is returned as stored; nothing here
    ''' parses it as a URL.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=200)>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL As System.String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TermsAndConditionsURL Value)"
            Else
                ' Gives Nothing when no service type is linked, which counts as empty for the
                ' Add-mode rule below.
                Return ServiceType_ServiceTypeLK?.TermsAndConditionsURL
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_TermsAndConditionsURL", LabelDsc) = False Then
                ' The key TermsAndConditionsURL is used as-is for the translation lookup, with
                ' "Terms And Conditions URL" as the display text.
                LabelDsc = XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Follows the string-field pattern: hook first, then an Add-mode emptiness check.
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditionsURL")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ConstructionViewModeEnum.Add
                            ' Example: a linked service type with URL "" hides the field in Add
                            ' mode, while the same record in Modify mode shows an empty field.
                            If ServiceType_TermsAndConditionsURL = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

    End Get
    End Property

#End Region

#Region "Service Type TermsAndConditions (Hiding, Visibility, LK Selection, Listing)"

    ''' <summary>
    ''' The column is declared with MaxLength 10000, the same bound as the full description.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
    Public ReadOnly Property ServiceType_TermsAndConditions As System.String
        Get
            ' The placeholder text is returned only under the designer; at run time the value
            ' comes from the linked record.
            If Bootstrapper.IsDesignMode Then
                Return "(TermsAndConditions Value)"
            Else
                Return ServiceType_ServiceTypeLK?.TermsAndConditions
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the terms text, with key TermsAndConditions and display text "Terms And
    ''' Conditions".
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditions_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_TermsAndConditions", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' The terms text uses the same hook-then-mode visibility rules as the URL above, but evaluates
    ''' its own value.
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditions_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditions")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ConstructionViewModeEnum.Add
                            ' Empty or Nothing terms hide the field only in Add mode; every other
                            ' view mode returns True.
                            If ServiceType_TermsAndConditions = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

    End Get
    End Property

#End Region

#Region "Service Type FromEmail (Hiding, Visibility, LK Selection, Listing)"

    ''' <summary>
    ''' The column is declared with MaxLength 128; the address is passed through without any format
    ''' check.
    ''' </summary>
    <VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_FromEmail As System.String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FromEmail Value)"
            Else
                ' Gives Nothing when ServiceType_ServiceTypeLK is Nothing.
                Return ServiceType_ServiceTypeLK?.FromEmail
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the sender address, with the key FromEmail and the display text "From Email".
    ''' </summary>
    Public ReadOnly Property ServiceType_FromEmail_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_FromEmail", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' A hook result of Show displays the field even in Add mode when it is empty, because the
    ''' emptiness check is reached only for Notspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_FromEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_FromEmail")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ConstructionViewModeEnum.Add
                            ' Hidden in Add mode while the sender address is empty or missing.
                            If ServiceType_FromEmail = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

    End Get
    End Property

#End Region

#Region "Service Type ReplyEmail (Hiding, Visibility, LK Selection, Listing)"

    ''' <summary>
    ''' The column is declared with MaxLength 128, like FromEmail.
    ''' </summary>
    <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_ReplyEmail As System.String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ReplyEmail Value)"
            Else
                ' Gives Nothing when no service type is linked.
                Return ServiceType_ServiceTypeLK?.ReplyEmail
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the reply address, with the key ReplyEmail and the display text "Reply Email".
    ''' </summary>
    Public ReadOnly Property ServiceType_ReplyEmail_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_ReplyEmail", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' A Hide from the hook wins in every view mode, including ones that would otherwise show the
    ''' field.
    ''' </summary>
    Public ReadOnly Property ServiceType_ReplyEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ReplyEmail")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ConstructionViewModeEnum.Add
                            ' Hidden in Add mode when the reply address is empty or Nothing; shown
                            ' otherwise.
                            If ServiceType_ReplyEmail = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

    End Get
    End Property

#End Region

#Region "Service Type EnquiryTelNo (Hiding, Visibility, LK Selection, Listing)"

    ''' <summary>
    ''' The column is declared with MaxLength 30, and the number is kept as text, so formatting
    ''' characters pass through unchanged.
    ''' </summary>
    <VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
    Public ReadOnly Property ServiceType_EnquiryTelNo As System.String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EnquiryTelNo Value)"
            Else
                ' Gives Nothing when no service type is linked.
                Return ServiceType_ServiceTypeLK?.EnquiryTelNo
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the enquiry number, with the key EnquiryTelNo and the display text "Enquiry Tel
    ''' No".
    ''' </summary>
    Public ReadOnly Property ServiceType_EnquiryTelNo_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_EnquiryTelNo", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Same string-field visibility pattern as the email fields above.
    ''' </summary>
    Public ReadOnly Property ServiceType_EnquiryTelNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EnquiryTelNo")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ConstructionViewModeEnum.Add
                            ' Example: EnquiryTelNo "" with ViewMode Add and no hook decision
                            ' returns False; with ViewMode ReadOnly it returns True.
                            If ServiceType_EnquiryTelNo = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

    End Get
    End Property

#End Region

#Region "Service Type OfferDiscountCodes (Hiding, Visibility, LK Selection, Listing)"

    ''' <summary>
    ''' Boolean column; design mode reports False.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferDiscountCodes")>
    Public ReadOnly Property ServiceType_OfferDiscountCodes As System.Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The null-conditional read yields a nullable Boolean, which CBool narrows back to
                ' the non-nullable return type.
                Return CBool(ServiceType_ServiceTypeLK?.OfferDiscountCodes)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the discount-code flag, with the key OfferDiscountCodes.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_OfferDiscountCodes", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' A Boolean has no empty state, so there is no Add-mode rule, and with Notspecified the flag
    ''' is shown in every mode, including when it is False.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ConstructionViewModeEnum.Add
                            Return True
                        Case ConstructionViewModeEnum.Modify
                            Return True
                        Case ConstructionViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

    End Get
    End Property

#End Region

#Region "Service Type DaysOffersOpen (Hiding, Visibility, LK Selection, Listing)"

    ''' <summary>
    ''' Byte column; design mode returns 1.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysOffersOpen")>
    Public ReadOnly Property ServiceType_DaysOffersOpen As System.Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' CByte narrows the lifted nullable to Byte, so the exposed count is limited to
                ' the range 0 through 255.
                Return CByte(ServiceType_ServiceTypeLK?.DaysOffersOpen)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the offer-open day count, with the key DaysOffersOpen.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysOffersOpen_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_DaysOffersOpen", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' A count of 0 still shows the field in Add mode; numeric fields here carry no emptiness rule.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysOffersOpen_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysOffersOpen")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ConstructionViewModeEnum.Add
                            Return True
                        Case ConstructionViewModeEnum.Modify
                            Return True
                        Case ConstructionViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

    End Get
    End Property

#End Region

#Region "Service Type OfferOpenPeriodText (Hiding, Visibility, LK Selection, Listing)"

    ''' <summary>
    ''' The column is declared with MaxLength 4000.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferOpenPeriodText As System.String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(OfferOpenPeriodText Value)"
            Else
                ' Gives Nothing when no service type is linked.
                Return ServiceType_ServiceTypeLK?.OfferOpenPeriodText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the offer period text, with the key OfferOpenPeriodText.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_OfferOpenPeriodText", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' The offer period text has the Add-mode emptiness rule, while the related numeric offer
    ''' fields around it do not.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferOpenPeriodText")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ConstructionViewModeEnum.Add
                            ' Empty or Nothing period text hides the field only while adding.
                            If ServiceType_OfferOpenPeriodText = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

    End Get
    End Property

#End Region

#Region "Service Type OfferNotificationFrequency (Hiding, Visibility, LK Selection, Listing)"

    ''' <summary>
    ''' Byte column; design mode returns 1, the same placeholder as the day counts.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferNotificationFrequency")>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency As System.Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' CByte narrows the nullable read to Byte, giving values 0 through 255.
                Return CByte(ServiceType_ServiceTypeLK?.OfferNotificationFrequency)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the offer notification frequency, with the key OfferNotificationFrequency.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_OfferNotificationFrequency", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless the hook returns Hide or an unhandled result.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferNotificationFrequency")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ConstructionViewModeEnum.Add
                            Return True
                        Case ConstructionViewModeEnum.Modify
                            Return True
                        Case ConstructionViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

    End Get
    End Property

#End Region

#Region "Service Type DaysInvitesOpen (Hiding, Visibility, LK Selection, Listing)"

    ''' <summary>
    ''' Byte column; the design-mode placeholder is 1.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysInvitesOpen")>
    Public ReadOnly Property ServiceType_DaysInvitesOpen As System.Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' CByte narrows the nullable read to Byte, like DaysOffersOpen.
                Return CByte(ServiceType_ServiceTypeLK?.DaysInvitesOpen)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the invite-open day count, with the key DaysInvitesOpen.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysInvitesOpen_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_DaysInvitesOpen", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("DaysInvitesOpen", "Days Invites Open")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' No Add-mode rule: a count of 0 is still shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysInvitesOpen_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysInvitesOpen")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ConstructionViewModeEnum.Add
                            Return True
                        Case ConstructionViewModeEnum.Modify
                            Return True
                        Case ConstructionViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

    End Get
    End Property

#End Region

#Region "Service Type InviteOpenPeriodText (Hiding, Visibility, LK Selection, Listing)"

    ''' <summary>
    ''' The column is declared with MaxLength 4000, matching the offer period text.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText As System.String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(InviteOpenPeriodText Value)"
            Else
                ' Gives Nothing when no service type is linked.
                Return ServiceType_ServiceTypeLK?.InviteOpenPeriodText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the invite period text, with the key InviteOpenPeriodText.
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_InviteOpenPeriodText", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Mirrors the offer period text: hook first, then the Add-mode emptiness check.
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InviteOpenPeriodText")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ConstructionViewModeEnum.Add
                            ' Hidden in Add mode when the invite period text is "" or Nothing.
                            If ServiceType_InviteOpenPeriodText = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

    End Get
    End Property

#End Region

#Region "Service Type InviteNotificationFrequency (Hiding, Visibility, LK Selection, Listing)"

    ''' <summary>
    ''' Byte column; design mode returns 1.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteNotificationFrequency")>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency As System.Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' CByte narrows the nullable read to Byte.
                Return CByte(ServiceType_ServiceTypeLK?.InviteNotificationFrequency)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the invite notification frequency, with the key InviteNotificationFrequency.
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_InviteNotificationFrequency", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("InviteNotificationFrequency", "Invite Notification Frequency")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode when the hook leaves the decision open.
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InviteNotificationFrequency")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ConstructionViewModeEnum.Add
                            Return True
                        Case ConstructionViewModeEnum.Modify
                            Return True
                        Case ConstructionViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

    End Get
    End Property

#End Region

#Region "Service Type Manager (Hiding, Visibility, LK Selection, Listing)"

    ''' <summary>
    ''' Nullable Guid, so HasValue distinguishes an assigned manager from none or from an unlinked
    ''' service type.
    ''' </summary>
    <VSEditor("tblServiceType", "Manager")>
    Public ReadOnly Property ServiceType_Manager As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode Guid gives HasValue True, so the Add-mode rule keeps the field
                ' visible in the designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return ServiceType_ServiceTypeLK?.Manager
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the manager, with the key Manager and the display text "Manager".
    ''' </summary>
    Public ReadOnly Property ServiceType_Manager_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_Manager", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Manager", "Manager")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Same HasValue-based Add-mode rule as Department.
    ''' </summary>
    Public ReadOnly Property ServiceType_Manager_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Manager")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ConstructionViewModeEnum.Add
                            ' Example: in Add mode, ServiceType_Manager = Nothing hides the field;
                            ' any Guid value shows it.
                            If Not ServiceType_Manager.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

    End Get
    End Property

#End Region

#Region "Service Type AssistantManager (Hiding, Visibility, LK Selection, Listing)"

    ''' <summary>
    ''' Nullable Guid handled exactly like Manager.
    ''' </summary>
    <VSEditor("tblServiceType", "AssistantManager")>
    Public ReadOnly Property ServiceType_AssistantManager As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Gives Nothing when no service type is linked or no assistant manager value is
                ' present.
                Return ServiceType_ServiceTypeLK?.AssistantManager
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the assistant manager, with the key AssistantManager.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssistantManager_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_AssistantManager", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("AssistantManager", "Assistant Manager")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Hidden in Add mode without a value, shown in other modes.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssistantManager_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AssistantManager")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ConstructionViewModeEnum.Add
                            If Not ServiceType_AssistantManager.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

    End Get
    End Property

#End Region

#Region "Service Type BookingType (Hiding, Visibility, LK Selection, Listing)"

    ''' <summary>
    ''' Int32 column whose codes the _Formatted getter below maps to text.
    ''' </summary>
    <VSEditor("tblServiceType", "BookingType")>
    Public ReadOnly Property ServiceType_BookingType As System.Int32
        Get
            If Bootstrapper.IsDesignMode Then
                ' Returning Nothing from an Int32 getter gives 0, so design mode reports code 0,
                ' which renders as "Individual".
                Return Nothing
            Else
                ' CInt narrows the nullable read to Int32.
                Return CInt(ServiceType_ServiceTypeLK?.BookingType)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display text for the booking code: the hook result if UserGetFormattedValue returns True,
    ''' otherwise a fixed mapping of the numeric code.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If UserGetFormattedValue("ServiceType_BookingType", FormattedValue) = False Then

                ' Codes 0, 1 and 2 map to fixed English texts that do not go through
                ' XperiosLanguage. Any other code, for example 5, falls out of the Select and
                ' yields "". Each branch returns at once, so FormattedValue is used only on the
                ' hook path.
                Select Case ServiceType_BookingType
                    Case 0 : Return "Individual"
                    Case 1 : Return "Groups"
                    Case 2 : Return "List"
                End Select
                Return ""

            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Caption for the booking type, with the key BookingType.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_BookingType", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("BookingType", "Booking Type")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Numeric field that, unlike the Byte fields, does carry an Add-mode rule.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_BookingType")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ConstructionViewModeEnum.Add
                            ' Comparing an Int32 with Nothing compares it with 0. So in Add mode
                            ' the field hides when the code is 0 (the code rendered as
                            ' "Individual") and also when no service type is linked, while codes 1
                            ' and 2 stay visible.
                            If ServiceType_BookingType = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

    End Get
    End Property

#End Region

End Class
