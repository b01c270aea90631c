' Exposes read-only display properties for the service type a purchase refers to, each drawn from
' the ServiceType_ServiceTypeLK lookup object. Each column has a value getter that returns
' placeholder data in design mode, a label getter that asks user code first and the language table
' second, and a visibility getter that asks user code first and only then applies view-mode rules.
' Coded columns also have a formatted getter that turns a stored number into display text. The
' getters keep no fields of their own, so each call works from ServiceType_ServiceTypeLK, ViewMode
' and the user hooks as they stand at that moment.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class PurchaseViewModel

#Region "Part Properties"

    ''' <summary>
    ''' Every service type field here follows one pattern: a value read from
    ''' ServiceType_ServiceTypeLK, a _Label that prefers a user override over the translated
    ''' default, a _Visible rule, and for coded values a _Formatted text. The key strings passed
    ''' to the User* calls equal the property names, so renaming a property means changing its
    ''' key strings too.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted As String
        Get
            ' str is handed to the hook and filled in place. If the hook answers False, the enum
            ' lookup overwrites it, so the returned text comes from one of those two sources.
            Dim str As String = ""
            ' A True result means user code already put the display text into str. Only
            ' otherwise is the enum list consulted.
            If Not UserGetFormattedValue("ServiceType_ServiceTypeCategory", str) Then
                ' The key and display-text pairs are fetched again on every read of this property,
                ' since nothing in this getter stores them between calls.
                Dim lst = CoreFunctions.GetEnumList(Of ServiceTypeModel.ServiceTypeCategoryEnum)()
                ' Order By runs before Where, so if several enum entries shared this key, the
                ' one with the lowest display text would be taken.
                str = (From x In lst Order By x.Value Where x.Key = ServiceType_ServiceTypeCategory).FirstOrDefault.Value
            End If
            ' Both routes join here. In ServiceType_BookingType_Formatted the fixed names instead
            ' return early from inside the Select.
            Return str
        End Get
    End Property

    ''' <summary>
    ''' The label getters all follow this shape and differ only in their two keys and the English
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Label As String
        Get
            Dim str As String = ""
            ' A user label wins. Otherwise the language table is asked for the key, with the
            ' English text as its default.
            If Not UserGetLabelDsc("ServiceType_ServiceTypeCategory", str) Then
                ' The language key ServiceTypeCategory has no ServiceType_ prefix, while the user
                ' hook key above keeps it. Renaming the property therefore changes only the hook
                ' key, and the translation key stays as it is.
                str = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Each visibility getter checks the user hook before anything else. Even a Create-mode rule
    ''' that would hide the field is skipped when user code answers Show.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible As Boolean
        Get
            ' An explicit Hide or Show from user code wins over the mode rules below. Any
            ' result other than the three listed hides the field.
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VB Select arms do not fall through, so these empty arms do nothing and
                    ' every mode reaches Return True.
                    Select Case ViewMode
                        Case VisibilityViewMode.Create
                        Case VisibilityViewMode.Edit
                        Case VisibilityViewMode.Clone
                        Case VisibilityViewMode.Delete
                        Case VisibilityViewMode.View
                        Case Else
                    End Select
                    ' With no user preference, the category is shown in Create, Edit, Clone,
                    ' Delete, View and any other mode alike, because no arm above returns.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names the table and column this value comes from and carries a 10000-character
    ''' limit. The getter itself never checks length and only passes on the lookup's text.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeFullDsc", MaxLength:=10000)>
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc As String
        Get
            ' In design mode the text names the column in parentheses, so the designer renders
            ' without a loaded lookup.
            If Bootstrapper.IsDesignMode Then
                ' This placeholder is not empty. So in design mode the Create-mode test in
                ' ServiceType_ServiceTypeFullDsc_Visible never hides the field, because that test
                ' reads this same property.
                Return "(ServiceTypeFullDsc Value)"
            End If
            ' The null-conditional read yields Nothing when no service type lookup is loaded.
            Return Me.ServiceType_ServiceTypeLK?.ServiceTypeFullDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("ServiceType_ServiceTypeFullDsc", str) Then
                ' The English fallback drops the Dsc part of the key. A translation stored under
                ' ServiceTypeFullDsc replaces the whole label, not just that fallback.
                str = XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Reads ViewMode through Me, while some sibling getters name ViewMode bare.
                    ' Both forms reach the same member of this class.
                    Select Case Me.ViewMode
                        Case VisibilityViewMode.Create
                            ' VB's = treats Nothing and "" as equal. In Create mode this hides
                            ' the field both when the text is empty and when no service type
                            ' lookup is loaded.
                            If Me.ServiceType_ServiceTypeFullDsc = "" Then
                                Return False
                            End If
                        Case VisibilityViewMode.Edit
                        Case VisibilityViewMode.Clone
                        Case VisibilityViewMode.Delete
                        Case VisibilityViewMode.View
                        Case Else
                    End Select
                    ' Reached in Create mode only when the text is non-empty, and in every other
                    ' mode at once. Example: Edit mode with no lookup loaded still returns True
                    ' here.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This value is a plain Guid, not Guid? as Department and Manager are. So
    ''' ServiceType_LedgerCode_Visible has no Create-mode Nothing check like theirs.
    ''' </summary>
    <VSEditor("tblServiceType", "LedgerCode")>
    Public ReadOnly Property ServiceType_LedgerCode As Guid
        Get
            ' Design mode returns before the lookup is touched, the same early exit every value
            ' getter in this file uses.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.ServiceType_ServiceTypeLK?.LedgerCode
        End Get
    End Property

    Public ReadOnly Property ServiceType_LedgerCode_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("ServiceType_LedgerCode", str) Then
                ' Here both the user hook key and the language key end in LedgerCode, so the
                ' property name and the translation key differ only by the ServiceType_ prefix.
                str = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property ServiceType_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VisibilityViewMode.Create
                        Case VisibilityViewMode.Edit
                        Case VisibilityViewMode.Clone
                        Case VisibilityViewMode.Delete
                        Case VisibilityViewMode.View
                        Case Else
                    End Select
                    ' With no user preference, the ledger code shows in every mode, including
                    ' Create, where the text fields and the nullable Guid fields may be hidden.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Declared Guid?, so that a service type without a department and a missing lookup both come
    ''' back as Nothing rather than as a Guid value.
    ''' </summary>
    <VSEditor("tblServiceType", "Department")>
    Public ReadOnly Property ServiceType_Department As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing when the lookup is missing or the service type has no department.
            Return Me.ServiceType_ServiceTypeLK?.Department
        End Get
    End Property

    Public ReadOnly Property ServiceType_Department_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("ServiceType_Department", str) Then
                ' Both the language key and the fallback are the bare word Department. A
                ' translation under that key serves this label and any other label that asks for
                ' the same key.
                str = XperiosLanguage.GetLanguageString("Department", "Department")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property ServiceType_Department_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Department")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case VisibilityViewMode.Create
                            ' Department is Nothing when the lookup is missing or the service
                            ' type has no department, and either case hides the field in
                            ' Create mode. Design mode returns a non-Nothing Guid, so the
                            ' field stays visible there.
                            If Me.ServiceType_Department Is Nothing Then
                                Return False
                            End If
                        Case VisibilityViewMode.Edit
                        Case VisibilityViewMode.Clone
                        Case VisibilityViewMode.Delete
                        Case VisibilityViewMode.View
                        Case Else
                    End Select
                    ' Example: Create mode with a department set, or any mode other than Create,
                    ' arrives here and shows the field.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The 200-character limit lives only in the attribute. The getter returns whatever text the
    ''' lookup holds, and Nothing when no lookup is loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=200)>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' A non-empty placeholder, so in design mode the Create-mode test below finds text
                ' and the URL stays visible.
                Return "(TermsAndConditionsURL Value)"
            End If
            Return Me.ServiceType_ServiceTypeLK?.TermsAndConditionsURL
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("ServiceType_TermsAndConditionsURL", str) Then
                ' The fallback label spells out URL in capitals as written here, and a translation
                ' under TermsAndConditionsURL overrides it.
                str = XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditionsURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This inner Select has no Case Else. Every arm except Create is empty, so any
                    ' other mode still falls through to Return True, as in the getters that do
                    ' list Case Else.
                    Select Case ViewMode
                        Case VisibilityViewMode.Create
                            ' Same Create-mode rule as the full description: Nothing or ""
                            ' hides the URL.
                            If ServiceType_TermsAndConditionsURL = "" Then Return False
                        Case VisibilityViewMode.Edit
                        Case VisibilityViewMode.Clone
                        Case VisibilityViewMode.Delete
                        Case VisibilityViewMode.View
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same shape as the URL: a column limited to 10000 characters in the attribute, placeholder
    ''' text in design mode, and Nothing when no lookup is loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
    Public ReadOnly Property ServiceType_TermsAndConditions As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Non-empty, so design mode keeps the terms visible in Create mode.
                Return "(TermsAndConditions Value)"
            End If
            Return Me.ServiceType_ServiceTypeLK?.TermsAndConditions
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditions_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("ServiceType_TermsAndConditions", str) Then
                str = XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VisibilityViewMode.Create
                            ' Create mode with no terms text, or with no lookup loaded, hides the
                            ' terms. Edit mode with the same data shows them.
                            If ServiceType_TermsAndConditions = "" Then Return False
                        Case VisibilityViewMode.Edit
                        Case VisibilityViewMode.Clone
                        Case VisibilityViewMode.Delete
                        Case VisibilityViewMode.View
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute limits the sender address column to 128 characters. This getter applies no
    ''' format or length check of its own.
    ''' </summary>
    <VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_FromEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Placeholder text, so the Create-mode emptiness test below passes in design mode.
                Return "(FromEmail Value)"
            End If
            Return Me.ServiceType_ServiceTypeLK?.FromEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_FromEmail_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("ServiceType_FromEmail", str) Then
                str = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property ServiceType_FromEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_FromEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VisibilityViewMode.Create
                            ' An empty or missing sender address hides the field only while
                            ' creating. The other modes show it blank.
                            If ServiceType_FromEmail = "" Then Return False
                        Case VisibilityViewMode.Edit
                        Case VisibilityViewMode.Clone
                        Case VisibilityViewMode.Delete
                        Case VisibilityViewMode.View
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reply address, limited to 128 characters like FromEmail and read the same way from the
    ''' lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_ReplyEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ReplyEmail Value)"
            End If
            ' Nothing when no lookup is loaded. The Visible getter treats that like an empty
            ' address in Create mode.
            Return Me.ServiceType_ServiceTypeLK?.ReplyEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_ReplyEmail_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("ServiceType_ReplyEmail", str) Then
                str = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property ServiceType_ReplyEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ReplyEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VisibilityViewMode.Create
                            ' Same Create-mode rule as FromEmail: "" or Nothing hides the field,
                            ' and every other mode shows it.
                            If ServiceType_ReplyEmail = "" Then Return False
                        Case VisibilityViewMode.Edit
                        Case VisibilityViewMode.Clone
                        Case VisibilityViewMode.Delete
                        Case VisibilityViewMode.View
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute limits the enquiry number column to 30 characters. The value is kept as text,
    ''' so no numeric parsing happens here.
    ''' </summary>
    <VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
    Public ReadOnly Property ServiceType_EnquiryTelNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Placeholder text keeps the field visible in Create mode during design.
                Return "(EnquiryTelNo Value)"
            End If
            Return Me.ServiceType_ServiceTypeLK?.EnquiryTelNo
        End Get
    End Property

    Public ReadOnly Property ServiceType_EnquiryTelNo_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("ServiceType_EnquiryTelNo", str) Then
                str = XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property ServiceType_EnquiryTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EnquiryTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VisibilityViewMode.Create
                            ' An enquiry number that is empty, or missing because no lookup is
                            ' loaded, hides the field in Create mode only.
                            If ServiceType_EnquiryTelNo = "" Then Return False
                        Case VisibilityViewMode.Edit
                        Case VisibilityViewMode.Clone
                        Case VisibilityViewMode.Delete
                        Case VisibilityViewMode.View
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Boolean column, so the Visible getter has no empty test to apply and relies on the user
    ''' hook alone to hide it.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferDiscountCodes")>
    Public ReadOnly Property ServiceType_OfferDiscountCodes As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode yields False without reading the lookup. Unlike the text fields,
                ' this placeholder is a real value, not a marker string.
                Return False
            End If
            Return Me.ServiceType_ServiceTypeLK?.OfferDiscountCodes
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferDiscountCodes_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("ServiceType_OfferDiscountCodes", str) Then
                ' The fallback label is the column name split into words, as it is for most labels
                ' in this file.
                str = XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Boolean has no Create-mode check, so this flag shows in every mode
                    ' even when False.
                    Select Case ViewMode
                        Case VisibilityViewMode.Create
                        Case VisibilityViewMode.Edit
                        Case VisibilityViewMode.Clone
                        Case VisibilityViewMode.Delete
                        Case VisibilityViewMode.View
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Held as a Byte, so the day count can only be 0 through 255.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysOffersOpen")>
    Public ReadOnly Property ServiceType_DaysOffersOpen As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1 without reading the lookup.
                Return 1
            End If
            ' Converted from the lookup's DaysOffersOpen into the Byte this property declares.
            Return Me.ServiceType_ServiceTypeLK?.DaysOffersOpen
        End Get
    End Property

    ''' <summary>
    ''' The label key DaysOffersOpen matches the column name given in the attribute above, minus the
    ''' ServiceType_ prefix used for the hook.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysOffersOpen_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("ServiceType_DaysOffersOpen", str) Then
                str = XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysOffersOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysOffersOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Byte counts have no Create-mode check either, so a value of 0 still
                    ' shows.
                    Select Case ViewMode
                        Case VisibilityViewMode.Create
                        Case VisibilityViewMode.Edit
                        Case VisibilityViewMode.Clone
                        Case VisibilityViewMode.Delete
                        Case VisibilityViewMode.View
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A free-text column limited to 4000 characters, read as is from the lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferOpenPeriodText As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' A non-empty placeholder, so the Create-mode test below shows the field in design
                ' mode.
                Return "(OfferOpenPeriodText Value)"
            End If
            Return Me.ServiceType_ServiceTypeLK?.OfferOpenPeriodText
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("ServiceType_OfferOpenPeriodText", str) Then
                str = XperiosLanguage.GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VisibilityViewMode.Create
                            ' Empty or missing period text hides the field when creating and shows
                            ' it in every other mode.
                            If ServiceType_OfferOpenPeriodText = "" Then Return False
                        Case VisibilityViewMode.Edit
                        Case VisibilityViewMode.Clone
                        Case VisibilityViewMode.Delete
                        Case VisibilityViewMode.View
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Held as a Byte, so the frequency can only be 0 through 255.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferNotificationFrequency")>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency As Byte
        Get
            ' Every Byte property in this file returns 1 in design mode, while BookingType returns
            ' 0 and OfferDiscountCodes False.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return Me.ServiceType_ServiceTypeLK?.OfferNotificationFrequency
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("ServiceType_OfferNotificationFrequency", str) Then
                str = XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferNotificationFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No Create-mode test, so a frequency of 0 still shows unless user code
                    ' answers Hide.
                    Select Case ViewMode
                        Case VisibilityViewMode.Create
                        Case VisibilityViewMode.Edit
                        Case VisibilityViewMode.Clone
                        Case VisibilityViewMode.Delete
                        Case VisibilityViewMode.View
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Also a Byte, so the invite day count is limited to 0 through 255, the same as the offer day
    ''' count.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysInvitesOpen")>
    Public ReadOnly Property ServiceType_DaysInvitesOpen As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, matching the other Byte counts here.
                Return 1
            End If
            Return Me.ServiceType_ServiceTypeLK?.DaysInvitesOpen
        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysInvitesOpen_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("ServiceType_DaysInvitesOpen", str) Then
                str = XperiosLanguage.GetLanguageString("DaysInvitesOpen", "Days Invites Open")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysInvitesOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysInvitesOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with the offer counts, no value makes this count hide itself. Only user
                    ' code can hide it.
                    Select Case ViewMode
                        Case VisibilityViewMode.Create
                        Case VisibilityViewMode.Edit
                        Case VisibilityViewMode.Clone
                        Case VisibilityViewMode.Delete
                        Case VisibilityViewMode.View
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The invite counterpart of OfferOpenPeriodText, with the same 4000-character limit and the
    ''' same Create-mode rule.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(InviteOpenPeriodText Value)"
            End If
            Return Me.ServiceType_ServiceTypeLK?.InviteOpenPeriodText
        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("ServiceType_InviteOpenPeriodText", str) Then
                str = XperiosLanguage.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InviteOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VisibilityViewMode.Create
                            ' Example: creating with an invite period text of "" returns False.
                            ' The same text in View mode returns True.
                            If ServiceType_InviteOpenPeriodText = "" Then Return False
                        Case VisibilityViewMode.Edit
                        Case VisibilityViewMode.Clone
                        Case VisibilityViewMode.Delete
                        Case VisibilityViewMode.View
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Byte like the offer frequency, so values above 255 cannot be held in this property.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteNotificationFrequency")>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return Me.ServiceType_ServiceTypeLK?.InviteNotificationFrequency
        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("ServiceType_InviteNotificationFrequency", str) Then
                str = XperiosLanguage.GetLanguageString("InviteNotificationFrequency", "Invite Notification Frequency")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InviteNotificationFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Every mode reaches Return True, so the frequency is shown in all modes
                    ' unless user code says otherwise.
                    Select Case ViewMode
                        Case VisibilityViewMode.Create
                        Case VisibilityViewMode.Edit
                        Case VisibilityViewMode.Clone
                        Case VisibilityViewMode.Delete
                        Case VisibilityViewMode.View
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid for the manager. It is Nothing when the service type has no manager or no
    ''' lookup is loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "Manager")>
    Public ReadOnly Property ServiceType_Manager As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.ServiceType_ServiceTypeLK?.Manager
        End Get
    End Property

    Public ReadOnly Property ServiceType_Manager_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("ServiceType_Manager", str) Then
                ' The bare key Manager is used for both the translation lookup and the fallback
                ' text.
                str = XperiosLanguage.GetLanguageString("Manager", "Manager")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property ServiceType_Manager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Manager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case VisibilityViewMode.Create
                            ' As with Department, a Nothing manager hides the field only in
                            ' Create mode. Design mode never yields Nothing here.
                            If Me.ServiceType_Manager Is Nothing Then
                                Return False
                            End If
                        Case VisibilityViewMode.Edit
                        Case VisibilityViewMode.Clone
                        Case VisibilityViewMode.Delete
                        Case VisibilityViewMode.View
                        Case Else
                    End Select
                    ' Example: Create mode with a manager set, or Edit mode even without one,
                    ' reaches here and shows the field.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable like Manager, so an unset assistant manager comes back as Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "AssistantManager")>
    Public ReadOnly Property ServiceType_AssistantManager As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.ServiceType_ServiceTypeLK?.AssistantManager
        End Get
    End Property

    Public ReadOnly Property ServiceType_AssistantManager_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("ServiceType_AssistantManager", str) Then
                ' The language key AssistantManager pairs with the hook key
                ' ServiceType_AssistantManager. The two must be kept separately in step.
                str = XperiosLanguage.GetLanguageString("AssistantManager", "Assistant Manager")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property ServiceType_AssistantManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AssistantManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case VisibilityViewMode.Create
                            ' Same Create-mode rule as Manager: a Nothing assistant manager
                            ' hides the field, while design mode always shows it.
                            If Me.ServiceType_AssistantManager Is Nothing Then
                                Return False
                            End If
                        Case VisibilityViewMode.Edit
                        Case VisibilityViewMode.Clone
                        Case VisibilityViewMode.Delete
                        Case VisibilityViewMode.View
                        Case Else
                    End Select
                    ' Outside Create mode the assistant manager shows even when Nothing, so Edit,
                    ' Clone, Delete and View render an empty field.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Declared Integer. Only 0, 1 and 2 have names in ServiceType_BookingType_Formatted, but any
    ''' other number is still returned here unchanged.
    ''' </summary>
    <VSEditor("tblServiceType", "BookingType")>
    Public ReadOnly Property ServiceType_BookingType As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 0, which formats as "Individual" and hides the field in
                ' Create mode.
                Return 0
            End If
            ' Converted to the Integer this property declares.
            Return Me.ServiceType_ServiceTypeLK?.BookingType
        End Get
    End Property

    Public ReadOnly Property ServiceType_BookingType_Formatted As String
        Get
            Dim str As String = ""
            ' When user code supplies the text, it comes back through str. The fixed names
            ' below are reached only without it, and they are not passed through
            ' XperiosLanguage.
            If Not UserGetFormattedValue("ServiceType_BookingType", str) Then
                ' Example: a booking type of 2 with no user text returns List, and a booking type
                ' of 1 returns Groups.
                Select Case ServiceType_BookingType
                    Case 0
                        ' Return leaves the getter here, so str is returned only when user
                        ' code filled it.
                        Return "Individual"
                    Case 1
                        Return "Groups"
                    Case 2
                        Return "List"
                    ' Any number outside 0 to 2 shows as an empty string.
                    Case Else
                        Return ""
                End Select
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property ServiceType_BookingType_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("ServiceType_BookingType", str) Then
                ' This label is translated through the language table, while the formatted booking
                ' names below it are not.
                str = XperiosLanguage.GetLanguageString("BookingType", "Booking Type")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property ServiceType_BookingType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_BookingType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case VisibilityViewMode.Create
                            ' A booking type of 0 both formats as "Individual" and counts as
                            ' unset here. So in Create mode an Individual booking type is
                            ' hidden unless user code says Show. Design mode also returns 0,
                            ' so the field is hidden there in Create mode.
                            If Me.ServiceType_BookingType = 0 Then
                                Return False
                            End If
                        Case VisibilityViewMode.Edit
                        Case VisibilityViewMode.Clone
                        Case VisibilityViewMode.Delete
                        Case VisibilityViewMode.View
                        Case Else
                    End Select
                    ' Example: Create mode with a booking type of 1 or 2 reaches here and shows.
                    ' Any mode other than Create shows even a booking type of 0.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

End Class
