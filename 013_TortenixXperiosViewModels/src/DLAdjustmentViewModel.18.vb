' Exposes fields of the service type linked to an adjustment as read-only view-model properties.
' Each field gets a value, a display label and a visibility flag, and the category also gets a
' formatted text. Every value getter reads through ServiceType_ServiceTypeLK. It returns
' placeholder data when Bootstrapper.IsDesignMode is set, and Nothing (or the type's default) when
' no service type is loaded. Labels and visibility first ask user hooks (UserGetLabelDsc,
' UserCodeCheckVisibility) and fall back to the language table or to ViewMode rules only when the
' hook declines. Nothing is cached, so each read reflects the current lookup and mode.
Imports Tortenix.Xperios.Core

Partial Public Class DLAdjustmentViewModel


#Region "ServiceType_ServiceTypeDsc"

    ''' <summary>
    ''' Caption for the service type description field. It follows the same override-then-language
    ''' pattern that every _Label property in this class repeats.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeDsc_Label() As String
        Get
            ' retValue is handed to the hook, which may fill it. When the hook returns True,
            ' whatever it left in retValue is returned as is, even if that is still the empty
            ' starting value.
            Dim retValue = ""
            ' The override key keeps the ServiceType_ prefix, while the language key below is the
            ' bare column name. A per-screen override and the shared translation for the same
            ' column can therefore differ.
            If UserGetLabelDsc("ServiceType_ServiceTypeDsc", retValue) = False Then
                ' Reached only when the hook declines. The language table is asked for the
                ' column-name key, with the English caption passed alongside it.
                retValue = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return retValue
        End Get
    End Property

    ''' <summary>
    ''' Three-way decision. An explicit Hide or Show from the user hook wins outright, and only
    ''' Notspecified falls through to the mode-based default.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode an empty field is hidden. VB's = operator treats Nothing and ""
                    ' as equal, so a missing service type (value Nothing) also hides it. Example:
                    ' with no lookup loaded, View mode gives False, while Edit mode gives True.
                    If Me.ViewMode = ViewModeEnum.View Then
                        If ServiceType_ServiceTypeDsc = "" Then Return False Else Return True
                    Else
                        ' Any mode other than View shows the field whatever its content, so an
                        ' empty value still gets its slot while editing.
                        Return True
                    End If
            End Select
            ' Reached only when the hook returns a value that matches none of the three cases
            ' listed, and then the field is hidden.
            Return False
        End Get
    End Property

#End Region


#Region "ServiceType_ServiceTypeTitle"

    ''' <summary>
    ''' Ties the property to the ServiceTypeTitle column of tblServiceType with a 100-character
    ''' limit. The property has no setter, so nothing in this class writes through it.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeTitle", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeTitle() As String
        Get
            ' Design mode returns a fixed placeholder naming the column, so a designer layout
            ' shows text without any data loaded.
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeTitle Value)"
            Else
                ' Guard for no loaded service type. The result is then Nothing, which the
                ' View-mode visibility check below counts as empty.
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
                Return Me.ServiceType_ServiceTypeLK.ServiceTypeTitle
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeTitle_Label() As String
        Get
            Dim retValue = ""
            ' Override key "ServiceType_ServiceTypeTitle", language key "ServiceTypeTitle". This
            ' is the same fallback order as the description label.
            If UserGetLabelDsc("ServiceType_ServiceTypeTitle", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("ServiceTypeTitle", "Service Type Title")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeTitle_Visible() As Boolean
        Get
            ' Same Hide/Show/Notspecified order as the other text fields. Only the mode-based
            ' default depends on the title's content.
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Reads the value property, so this check runs the lookup guard above.
                        ' Example: title "Gold" in View mode gives True, and an empty or missing
                        ' title gives False.
                        If ServiceType_ServiceTypeTitle = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            ' Only reached for an unlisted hook result, which hides the title.
            Return False
        End Get
    End Property

#End Region


#Region "ServiceType_ServiceTypeSubTitle"

    ''' <summary>
    ''' Sub title column of tblServiceType, limited to 100 characters, like the title.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeSubTitle", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeSubTitle() As String
        Get
            ' Placeholder text for design mode, named after the column.
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeSubTitle Value)"
            Else
                ' With no service type loaded the sub title is Nothing, and View mode then hides
                ' it.
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
                Return Me.ServiceType_ServiceTypeLK.ServiceTypeSubTitle
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Label() As String
        Get
            Dim retValue = ""
            ' The hook gets the prefixed key first. The language table is only consulted if the
            ' hook returns False.
            If UserGetLabelDsc("ServiceType_ServiceTypeSubTitle", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("ServiceTypeSubTitle", "Service Type Sub Title")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeSubTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Example: a sub title of "" or Nothing in View mode gives False. Any
                        ' non-empty text gives True.
                        If ServiceType_ServiceTypeSubTitle = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "ServiceType_ServiceTypeCategory"

    ''' <summary>
    ''' Category column of tblServiceType, stored as a Byte. Its display text comes from
    ''' ServiceType_ServiceTypeCategory_Formatted rather than from this raw number.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ServiceType_ServiceTypeCategory() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode uses category 1 as its sample value.
                Return 1
            Else
                ' Return Nothing in a Byte property yields 0. A missing service type therefore
                ' reads as category 0, and this property alone cannot tell it apart from a stored
                ' 0.
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
                Return Me.ServiceType_ServiceTypeLK.ServiceTypeCategory
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the category byte into display text. A user hook may supply the text; otherwise the
    ''' matching entry of ServiceTypeModel.ServiceTypeCategoryEnum is looked up.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted() As String
        Get
            Dim retValue = ""
            ' A True result from the hook keeps whatever text it wrote into retValue and skips the
            ' enum lookup.
            If Me.UserGetFormattedValue("ServiceType_ServiceTypeCategory", retValue) = False Then
                ' The enum list is sorted by Value, filtered to entries whose Key equals the
                ' category, and the first match's Value is returned. Sorting does not change which
                ' entry matches when each key appears once. Example: category 1 selects the entry
                ' keyed 1 and returns its text.
                retValue = Core.CoreFunctions.GetEnumList(Of Models.ServiceTypeModel.ServiceTypeCategoryEnum).OrderBy(Function(x) x.Value).Where(Function(x) x.Key = Me.ServiceType_ServiceTypeCategory).FirstOrDefault.Value
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeCategory_Label() As String
        Get
            Dim retValue = ""
            ' Override key "ServiceType_ServiceTypeCategory", falling back to the
            ' "ServiceTypeCategory" language string.
            If UserGetLabelDsc("ServiceType_ServiceTypeCategory", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible() As Boolean
        Get
            ' Hook result still wins first. For this numeric field there is no empty check, since
            ' a Byte is never Nothing.
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified both the listed modes and Case Else return True, so every
                    ' view mode shows the category.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View, ViewModeEnum.Edit, ViewModeEnum.ModalAdd
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Only an unlisted hook result hides the category.
            Return False
        End Get
    End Property

#End Region


#Region "ServiceType_ServiceTypeFullDsc"

    ''' <summary>
    ''' Full description column, with a limit of 10000 characters, much longer than the title
    ''' fields.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeFullDsc", MaxLength:=10000)>
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc() As String
        Get
            ' Design-mode placeholder text for the long description.
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeFullDsc Value)"
            Else
                ' No lookup gives Nothing, which hides the field in View mode.
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
                Return Me.ServiceType_ServiceTypeLK.ServiceTypeFullDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Label() As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_ServiceTypeFullDsc", retValue) = False Then
                ' The fallback caption passed here is "Service Type Full", used when neither the
                ' hook nor the language table supplies one.
                retValue = XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Example: a full description holding only "" in View mode gives False. In
                        ' Edit mode the same value gives True.
                        If ServiceType_ServiceTypeFullDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "ServiceType_LedgerCode"

    ''' <summary>
    ''' Ledger code column, held as a non-nullable Guid.
    ''' </summary>
    <VSEditor("tblServiceType", "LedgerCode")>
    Public ReadOnly Property ServiceType_LedgerCode() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed Guid parsed from a constant string.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Return Nothing in a non-nullable Guid property yields the type's default value.
                ' A missing lookup therefore cannot be told apart from a stored default code by
                ' this property alone.
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
                Return Me.ServiceType_ServiceTypeLK.LedgerCode
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_LedgerCode_Label() As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_LedgerCode", retValue) = False Then
                ' Language key "LedgerCode", with "Ledger Code" as the fallback caption passed
                ' alongside it.
                retValue = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_LedgerCode_Visible() As Boolean
        Get
            ' A non-nullable Guid has no empty state, so visibility does not look at the value at
            ' all.
            Select Case UserCodeCheckVisibility("ServiceType_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so with Notspecified the ledger code shows in
                    ' every mode.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View, ViewModeEnum.Edit, ViewModeEnum.ModalAdd
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Only an unlisted hook result hides the ledger code.
            Return False
        End Get
    End Property

#End Region


#Region "ServiceType_Department"

    ''' <summary>
    ''' Department column, held as Nullable(Of Guid) so that "no department" is representable.
    ''' </summary>
    <VSEditor("tblServiceType", "Department")>
    Public ReadOnly Property ServiceType_Department() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed parsed Guid, which becomes a Nullable that has a
                ' value.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Here Return Nothing gives a Nullable with no value. Unlike the ledger code, a
                ' missing lookup stays distinguishable from a stored Guid.
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
                Return Me.ServiceType_ServiceTypeLK.Department
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_Department_Label() As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_Department", retValue) = False Then
                ' Language key and fallback caption are both "Department".
                retValue = XperiosLanguage.GetLanguageString("Department", "Department")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_Department_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Department")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Uses HasValue instead of an empty-string test because the value is a
                        ' Nullable. Example: no lookup loaded in View mode gives HasValue False
                        ' and hides the field.
                        If ServiceType_Department.HasValue Then Return True Else Return False
                    Else
                        ' Outside View mode the department shows even when it has no value.
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "ServiceType_TermsAndConditionsURL"

    ''' <summary>
    ''' Terms-and-conditions URL column, limited to 200 characters. It is exposed as plain text with
    ''' no parsing here.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=200)>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-mode placeholder text for the URL.
                Return "(TermsAndConditionsURL Value)"
            Else
                ' No lookup gives Nothing, which hides the URL in View mode.
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
                Return Me.ServiceType_ServiceTypeLK.TermsAndConditionsURL
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label() As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_TermsAndConditionsURL", retValue) = False Then
                ' Override key "ServiceType_TermsAndConditionsURL", falling back to the
                ' "TermsAndConditionsURL" language string.
                retValue = XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditionsURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' An empty or missing URL is hidden in View mode but still shown in other
                        ' modes.
                        If ServiceType_TermsAndConditionsURL = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "ServiceType_TermsAndConditions"

    ''' <summary>
    ''' Terms-and-conditions text column, limited to 10000 characters.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
    Public ReadOnly Property ServiceType_TermsAndConditions() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-mode placeholder text for the terms.
                Return "(TermsAndConditions Value)"
            Else
                ' Without a loaded service type the terms are Nothing.
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
                Return Me.ServiceType_ServiceTypeLK.TermsAndConditions
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditions_Label() As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_TermsAndConditions", retValue) = False Then
                ' Same label fallback, keyed "TermsAndConditions".
                retValue = XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditions_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Example: terms of "" in View mode give False, and any text gives True.
                        If ServiceType_TermsAndConditions = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "ServiceType_FromEmail"

    ''' <summary>
    ''' Sender address column, limited to 128 characters and returned as stored, with no format
    ''' check here.
    ''' </summary>
    <VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_FromEmail() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-mode placeholder for the sender address.
                Return "(FromEmail Value)"
            Else
                ' No lookup gives Nothing, which hides the address in View mode.
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
                Return Me.ServiceType_ServiceTypeLK.FromEmail
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_FromEmail_Label() As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_FromEmail", retValue) = False Then
                ' Language key "FromEmail", with "From Email" as the fallback caption.
                retValue = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_FromEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_FromEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' A blank sender address is hidden when only viewing.
                        If ServiceType_FromEmail = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "ServiceType_ReplyEmail"

    ''' <summary>
    ''' Reply address column, also limited to 128 characters.
    ''' </summary>
    <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_ReplyEmail() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-mode placeholder for the reply address.
                Return "(ReplyEmail Value)"
            Else
                ' No lookup gives Nothing here too.
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
                Return Me.ServiceType_ServiceTypeLK.ReplyEmail
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ReplyEmail_Label() As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_ReplyEmail", retValue) = False Then
                ' Language key "ReplyEmail", with "Reply Email" as the fallback caption.
                retValue = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_ReplyEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ReplyEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' An empty or missing reply address is hidden in View mode.
                        If ServiceType_ReplyEmail = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "ServiceType_EnquiryTelNo"

    ''' <summary>
    ''' Enquiry telephone column, limited to 30 characters and kept as text, so no number parsing
    ''' happens.
    ''' </summary>
    <VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
    Public ReadOnly Property ServiceType_EnquiryTelNo() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-mode placeholder for the telephone number.
                Return "(EnquiryTelNo Value)"
            Else
                ' No lookup gives Nothing, which View mode treats as empty.
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
                Return Me.ServiceType_ServiceTypeLK.EnquiryTelNo
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_EnquiryTelNo_Label() As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_EnquiryTelNo", retValue) = False Then
                ' Language key "EnquiryTelNo", with "Enquiry Tel No" as the fallback caption.
                retValue = XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_EnquiryTelNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EnquiryTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Example: an empty number in View mode gives False, and "0123" gives
                        ' True.
                        If ServiceType_EnquiryTelNo = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "ServiceType_OfferDiscountCodes"

    ''' <summary>
    ''' Discount-code flag column, held as a non-nullable Boolean.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferDiscountCodes")>
    Public ReadOnly Property ServiceType_OfferDiscountCodes() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' Return Nothing in a Boolean gives False, so design mode shows the flag unset
                ' instead of using a sample value.
                Return Nothing
            Else
                ' A missing lookup also reads as False, indistinguishable from a stored False.
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
                Return Me.ServiceType_ServiceTypeLK.OfferDiscountCodes
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferDiscountCodes_Label() As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_OfferDiscountCodes", retValue) = False Then
                ' Language key "OfferDiscountCodes", with "Offer Discount Codes" as the fallback
                ' caption.
                retValue = XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so the flag shows in every mode when the hook
                    ' gives Notspecified.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View, ViewModeEnum.Edit, ViewModeEnum.ModalAdd
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Only an unlisted hook result hides the flag.
            Return False
        End Get
    End Property

#End Region


#Region "ServiceType_DaysOffersOpen"

    ''' <summary>
    ''' Day count for open offers, stored as a Byte, so the range is 0 to 255.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysOffersOpen")>
    Public ReadOnly Property ServiceType_DaysOffersOpen() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows 1 as the sample day count.
                Return 1
            Else
                ' A missing lookup reads as 0 days, because Nothing converts to the Byte default.
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
                Return Me.ServiceType_ServiceTypeLK.DaysOffersOpen
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysOffersOpen_Label() As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_DaysOffersOpen", retValue) = False Then
                ' Language key "DaysOffersOpen", with "Days Offers Open" as the fallback caption.
                retValue = XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysOffersOpen_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysOffersOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With Notspecified, every mode shows the day count, including a count of 0.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View, ViewModeEnum.Edit, ViewModeEnum.ModalAdd
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Only an unlisted hook result hides the day count.
            Return False
        End Get
    End Property

#End Region


#Region "ServiceType_OfferOpenPeriodText"

    ''' <summary>
    ''' Offer open-period text column, limited to 4000 characters.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferOpenPeriodText() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-mode placeholder for the period text.
                Return "(OfferOpenPeriodText Value)"
            Else
                ' No lookup gives Nothing, which hides the text in View mode.
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
                Return Me.ServiceType_ServiceTypeLK.OfferOpenPeriodText
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Label() As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_OfferOpenPeriodText", retValue) = False Then
                ' Language key "OfferOpenPeriodText", with "Offer Open Period Text" as the
                ' fallback caption.
                retValue = XperiosLanguage.GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Empty or missing period text is hidden only in View mode.
                        If ServiceType_OfferOpenPeriodText = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "ServiceType_OfferNotificationFrequency"

    ''' <summary>
    ''' Offer notification frequency, stored as a Byte with no unit or meaning applied here.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferNotificationFrequency")>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows 1 as the sample frequency.
                Return 1
            Else
                ' A missing lookup reads as 0.
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
                Return Me.ServiceType_ServiceTypeLK.OfferNotificationFrequency
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Label() As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_OfferNotificationFrequency", retValue) = False Then
                ' Language key "OfferNotificationFrequency", with "Offer Notification Frequency"
                ' as the fallback caption.
                retValue = XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferNotificationFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Every mode shows the frequency when the hook gives Notspecified.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View, ViewModeEnum.Edit, ViewModeEnum.ModalAdd
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Only an unlisted hook result hides the frequency.
            Return False
        End Get
    End Property

#End Region


#Region "ServiceType_DaysInvitesOpen"

    ''' <summary>
    ''' Day count for open invites, a Byte like DaysOffersOpen.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysInvitesOpen")>
    Public ReadOnly Property ServiceType_DaysInvitesOpen() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows 1 as the sample day count.
                Return 1
            Else
                ' A missing lookup reads as 0 days.
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
                Return Me.ServiceType_ServiceTypeLK.DaysInvitesOpen
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysInvitesOpen_Label() As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_DaysInvitesOpen", retValue) = False Then
                ' Language key "DaysInvitesOpen", with "Days Invites Open" as the fallback
                ' caption.
                retValue = XperiosLanguage.GetLanguageString("DaysInvitesOpen", "Days Invites Open")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysInvitesOpen_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysInvitesOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so the invite day count shows in every mode.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View, ViewModeEnum.Edit, ViewModeEnum.ModalAdd
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Only an unlisted hook result hides the invite day count.
            Return False
        End Get
    End Property

#End Region


#Region "ServiceType_InviteOpenPeriodText"

    ''' <summary>
    ''' Invite open-period text column, limited to 4000 characters like the offer counterpart.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-mode placeholder for the invite period text.
                Return "(InviteOpenPeriodText Value)"
            Else
                ' No lookup gives Nothing, which hides the text in View mode.
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
                Return Me.ServiceType_ServiceTypeLK.InviteOpenPeriodText
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Label() As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_InviteOpenPeriodText", retValue) = False Then
                ' Language key "InviteOpenPeriodText", with "Invite Open Period Text" as the
                ' fallback caption.
                retValue = XperiosLanguage.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InviteOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Example: text "Two weeks" in View mode gives True, and "" gives False.
                        If ServiceType_InviteOpenPeriodText = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "ServiceType_InviteNotificationFrequency"

    ''' <summary>
    ''' Invite notification frequency, a Byte mirroring the offer frequency.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteNotificationFrequency")>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows 1 as the sample frequency.
                Return 1
            Else
                ' A missing lookup reads as 0.
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
                Return Me.ServiceType_ServiceTypeLK.InviteNotificationFrequency
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Label() As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_InviteNotificationFrequency", retValue) = False Then
                ' Language key "InviteNotificationFrequency", with "Invite Notification Frequency"
                ' as the fallback caption.
                retValue = XperiosLanguage.GetLanguageString("InviteNotificationFrequency", "Invite Notification Frequency")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InviteNotificationFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With Notspecified, every mode shows the invite frequency.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View, ViewModeEnum.Edit, ViewModeEnum.ModalAdd
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Only an unlisted hook result hides the invite frequency.
            Return False
        End Get
    End Property

#End Region

End Class
