' Exposes the columns of the invoice line linked through Term5InvoiceLineID as read-only
' properties that a bound view can display. For each column there is the raw value, and for most
' columns also a formatted text, a label and a visibility flag, plus one visibility flag for each
' listed SourceType option. Each value getter returns a fixed sample in design mode, falls back to
' its type's default when Term5InvoiceLineID_DLInvoiceLineLK is Nothing, and otherwise reads the
' same-named member of that object. Formatted, label and visibility getters first ask user-code
' hooks keyed by the property name and build their own result only when the hook leaves it open.
' These getters read the value getter again on every call, so they always reflect the invoice line
' the object holds at that moment.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

    'Invoice Line linked columns
#Region "SiblingDiscountValue: linked tblDLInvoiceLine.SiblingDiscountValue as a LK"
    ''' <summary>
    ''' The VSEditor attribute ties this property to the SiblingDiscountValue column of
    ''' tblDLInvoiceLine. The string keys passed to the hooks below are the property name spelled
    ''' out, so renaming the property means renaming every key in this region too, or the user-code
    ''' overrides stop matching.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountValue As Single
        Get
            ' In design mode the string "1" is implicitly converted to the Single 1, so a designer
            ' has a sample number to show without any invoice line being loaded.
            If Bootstrapper.IsDesignMode Then Return "1"
            ' Nothing converts to the Single default 0, so a missing invoice line and a line whose
            ' sibling discount value is zero look identical to every caller, including the
            ' visibility check below.
            If Term5InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing

            Return Term5InvoiceLineID_DLInvoiceLineLK.SiblingDiscountValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountValue_Formatted As String
        Get
            Dim strValue As String = ""
            ' The hook returns True when it has written its own text into strValue, which is then
            ' returned unchanged. On False the Single is shown with a plain "{0}" format in the
            ' current culture, so 2.5 becomes "2.5" and a missing line becomes "0".
            If UserGetFormattedValue("Term5InvoiceLineID_SiblingDiscountValue", strValue) = False Then Return String.Format("{0}", Term5InvoiceLineID_SiblingDiscountValue)
            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountValue_Label As String
        Get
            Dim strValue As String = ""
            ' Without a label override, GetLanguageString is given the bare column name as its key
            ' and the spaced English text as its fallback.
            If UserGetLabelDsc("Term5InvoiceLineID_SiblingDiscountValue", strValue) = False Then Return XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountValue_Visible As Boolean
        Get
            ' UserCodeCheckVisibility answers in three states. eNo and eYes are final. eMaybe
            ' defers to the view-mode rule below, and any value outside the three cases falls
            ' through to the closing Return False.
            Dim eVisibility = UserCodeCheckVisibility("Term5InvoiceLineID_SiblingDiscountValue")
            Select Case eVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.eNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.eYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.eMaybe
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        ' Comparing the Single with vbNullString converts the null string to 0. So
                        ' in Lookup mode a zero value, including the 0 produced for a missing
                        ' line, hides the field. In every other view mode eMaybe shows it.
                        If Term5InvoiceLineID_SiblingDiscountValue = vbNullString Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

    'Invoice Line linked columns
#Region "SiblingDiscount: linked tblDLInvoiceLine.SiblingDiscount as a LK"
    ''' <summary>
    ''' The Decimal columns below follow the same pattern as the Single one above but format as
    ''' currency.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscount As Decimal
        Get
            ' The string "1" becomes the Decimal 1 through implicit conversion, giving the
            ' designer a non-zero sample amount.
            If Bootstrapper.IsDesignMode Then Return "1"
            ' vbNullString converts to the Decimal 0, so with no linked line this reads as a zero
            ' amount rather than raising an error.
            If Term5InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return vbNullString

            Return Term5InvoiceLineID_DLInvoiceLineLK.SiblingDiscount
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscount_Formatted As String
        Get
            Dim strValue As String = ""
            ' Decimal amounts default to the "{0:c}" currency format of the current culture. For
            ' example, 12.5 under an en-GB culture gives "£12.50", and a missing line gives the
            ' culture's zero currency text.
            If UserGetFormattedValue("Term5InvoiceLineID_SiblingDiscount", strValue) = False Then Return String.Format("{0:c}", Term5InvoiceLineID_SiblingDiscount)
            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID_SiblingDiscount", strValue) = False Then Return XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get
            Dim eVisibility = UserCodeCheckVisibility("Term5InvoiceLineID_SiblingDiscount")
            Select Case eVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.eNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.eYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.eMaybe
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        ' The Decimal is compared with vbNullString after converting the null
                        ' string to 0, so a zero sibling discount, or no linked line at all, hides
                        ' this field in Lookup mode only.
                        If Term5InvoiceLineID_SiblingDiscount = vbNullString Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

    'Invoice Line linked columns
#Region "MultiDiscountType: linked tblDLInvoiceLine.MultiDiscountType as a LK"
    ''' <summary>
    ''' MaxLength:=1 gives the editor a one-character limit for this text column. There is no
    ''' _Formatted property for it, so only the raw text, label and visibility are exposed.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term5InvoiceLineID_MultiDiscountType As String
        Get
            ' The design-time sample is readable text naming the column, because this property is
            ' a String and needs no conversion.
            If Bootstrapper.IsDesignMode Then Return "(MultiDiscountType Value)"
            ' For a missing line the text is vbNullString, that is, Nothing rather than an empty
            ' string.
            If Term5InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return vbNullString

            Return Term5InvoiceLineID_DLInvoiceLineLK.MultiDiscountType
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_MultiDiscountType_Label As String
        Get
            Dim strValue As String = ""
            ' The fallback label text is given with spaces, while the key stays the unspaced
            ' column name.
            If UserGetLabelDsc("Term5InvoiceLineID_MultiDiscountType", strValue) = False Then Return XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_MultiDiscountType_Visible As Boolean
        Get
            Dim eVisibility = UserCodeCheckVisibility("Term5InvoiceLineID_MultiDiscountType")
            Select Case eVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.eNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.eYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.eMaybe
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        ' VB string equality treats Nothing and "" as equal, so either a missing
                        ' line or an empty discount type hides the field in Lookup mode.
                        If Term5InvoiceLineID_MultiDiscountType = vbNullString Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

    'Invoice Line linked columns
#Region "MultiDiscountValue: linked tblDLInvoiceLine.MultiDiscountValue as a LK"
    <VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
    Public ReadOnly Property Term5InvoiceLineID_MultiDiscountValue As Single
        Get
            ' As with the sibling value, "1" is implicitly converted to the Single 1 for design
            ' time.
            If Bootstrapper.IsDesignMode Then Return "1"
            ' Nothing yields the Single 0, so the visibility rule below cannot distinguish a
            ' missing line from a zero multi-discount value.
            If Term5InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing

            Return Term5InvoiceLineID_DLInvoiceLineLK.MultiDiscountValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_MultiDiscountValue_Formatted As String
        Get
            Dim strValue As String = ""
            ' Without a hook override the Single is shown plainly rather than as currency, so 7.5
            ' displays as "7.5" in a culture using a decimal point.
            If UserGetFormattedValue("Term5InvoiceLineID_MultiDiscountValue", strValue) = False Then Return String.Format("{0}", Term5InvoiceLineID_MultiDiscountValue)
            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_MultiDiscountValue_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID_MultiDiscountValue", strValue) = False Then Return XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_MultiDiscountValue_Visible As Boolean
        Get
            Dim eVisibility = UserCodeCheckVisibility("Term5InvoiceLineID_MultiDiscountValue")
            Select Case eVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.eNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.eYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.eMaybe
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        ' A value of 0 equals vbNullString after conversion, so in Lookup mode
                        ' this field disappears whenever the multi-discount value is zero or there
                        ' is no line.
                        If Term5InvoiceLineID_MultiDiscountValue = vbNullString Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

    'Invoice Line linked columns
#Region "MultiDiscount: linked tblDLInvoiceLine.MultiDiscount as a LK"
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term5InvoiceLineID_MultiDiscount As Decimal
        Get
            ' Design mode yields the Decimal 1 through implicit conversion of "1".
            If Bootstrapper.IsDesignMode Then Return "1"
            ' vbNullString converts to the Decimal 0 for a missing invoice line.
            If Term5InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return vbNullString

            Return Term5InvoiceLineID_DLInvoiceLineLK.MultiDiscount
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_MultiDiscount_Formatted As String
        Get
            Dim strValue As String = ""
            ' Currency formatting follows the current culture, so 3 becomes "£3.00" under en-GB or
            ' "$3.00" under en-US.
            If UserGetFormattedValue("Term5InvoiceLineID_MultiDiscount", strValue) = False Then Return String.Format("{0:c}", Term5InvoiceLineID_MultiDiscount)
            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID_MultiDiscount", strValue) = False Then Return XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_MultiDiscount_Visible As Boolean
        Get
            Dim eVisibility = UserCodeCheckVisibility("Term5InvoiceLineID_MultiDiscount")
            Select Case eVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.eNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.eYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.eMaybe
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        ' In Lookup mode a multi-discount of 0, whether stored or produced by a
                        ' missing line, hides the field.
                        If Term5InvoiceLineID_MultiDiscount = vbNullString Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

    'Invoice Line linked columns
#Region "Discount: linked tblDLInvoiceLine.Discount as a LK"
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term5InvoiceLineID_Discount As Decimal
        Get
            ' Design mode yields the Decimal 1 through implicit conversion of "1".
            If Bootstrapper.IsDesignMode Then Return "1"
            ' A missing line reads as a Decimal 0 discount.
            If Term5InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return vbNullString

            Return Term5InvoiceLineID_DLInvoiceLineLK.Discount
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_Discount_Formatted As String
        Get
            Dim strValue As String = ""
            ' With no override the discount is currency-formatted, so 0.5 under en-GB shows as
            ' "£0.50".
            If UserGetFormattedValue("Term5InvoiceLineID_Discount", strValue) = False Then Return String.Format("{0:c}", Term5InvoiceLineID_Discount)
            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_Discount_Label As String
        Get
            Dim strValue As String = ""
            ' The language key and the fallback text are both "Discount", since the column name
            ' needs no spacing.
            If UserGetLabelDsc("Term5InvoiceLineID_Discount", strValue) = False Then Return XperiosLanguage.GetLanguageString("Discount", "Discount")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_Discount_Visible As Boolean
        Get
            Dim eVisibility = UserCodeCheckVisibility("Term5InvoiceLineID_Discount")
            Select Case eVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.eNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.eYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.eMaybe
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        ' A zero discount hides the field in Lookup mode, because vbNullString
                        ' converts to 0 for this comparison.
                        If Term5InvoiceLineID_Discount = vbNullString Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

    'Invoice Line linked columns
#Region "GoodsValue: linked tblDLInvoiceLine.GoodsValue as a LK"
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term5InvoiceLineID_GoodsValue As Decimal
        Get
            ' Design mode yields the Decimal 1 through implicit conversion of "1".
            If Bootstrapper.IsDesignMode Then Return "1"
            ' A missing line reads as a goods value of 0.
            If Term5InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return vbNullString

            Return Term5InvoiceLineID_DLInvoiceLineLK.GoodsValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_GoodsValue_Formatted As String
        Get
            Dim strValue As String = ""
            ' Without an override the goods value uses the culture's currency format. For example,
            ' 120 under en-GB gives "£120.00".
            If UserGetFormattedValue("Term5InvoiceLineID_GoodsValue", strValue) = False Then Return String.Format("{0:c}", Term5InvoiceLineID_GoodsValue)
            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_GoodsValue_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID_GoodsValue", strValue) = False Then Return XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_GoodsValue_Visible As Boolean
        Get
            Dim eVisibility = UserCodeCheckVisibility("Term5InvoiceLineID_GoodsValue")
            Select Case eVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.eNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.eYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.eMaybe
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        ' In Lookup mode a goods value of 0 hides the field. A non-zero value,
                        ' positive or negative, keeps it visible.
                        If Term5InvoiceLineID_GoodsValue = vbNullString Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

    'Invoice Line linked columns
#Region "VATValue: linked tblDLInvoiceLine.VATValue as a LK"
    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term5InvoiceLineID_VATValue As Decimal
        Get
            ' Design mode yields the Decimal 1 through implicit conversion of "1".
            If Bootstrapper.IsDesignMode Then Return "1"
            ' A missing line reads as a VAT value of 0.
            If Term5InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return vbNullString

            Return Term5InvoiceLineID_DLInvoiceLineLK.VATValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_VATValue_Formatted As String
        Get
            Dim strValue As String = ""
            ' Without an override the VAT value uses the currency format, so 24 under en-GB gives
            ' "£24.00".
            If UserGetFormattedValue("Term5InvoiceLineID_VATValue", strValue) = False Then Return String.Format("{0:c}", Term5InvoiceLineID_VATValue)
            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_VATValue_Label As String
        Get
            Dim strValue As String = ""
            ' The fallback text here is identical to the key, unlike most other labels in this
            ' file, which add spaces.
            If UserGetLabelDsc("Term5InvoiceLineID_VATValue", strValue) = False Then Return XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_VATValue_Visible As Boolean
        Get
            Dim eVisibility = UserCodeCheckVisibility("Term5InvoiceLineID_VATValue")
            Select Case eVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.eNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.eYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.eMaybe
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        ' A VAT value of 0 hides the field in Lookup mode, so zero-rated lines
                        ' show no VAT entry there.
                        If Term5InvoiceLineID_VATValue = vbNullString Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

    'Invoice Line linked columns
#Region "Narrative: linked tblDLInvoiceLine.Narrative as a LK"
    ''' <summary>
    ''' MaxLength:=255 gives the editor a 255-character limit. As with the other text column, there
    ''' is no _Formatted property.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=255)>
    Public ReadOnly Property Term5InvoiceLineID_Narrative As String
        Get
            ' The design-time sample is readable text naming the column.
            If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"
            ' A missing line returns vbNullString, that is, Nothing.
            If Term5InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return vbNullString

            Return Term5InvoiceLineID_DLInvoiceLineLK.Narrative
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_Narrative_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID_Narrative", strValue) = False Then Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_Narrative_Visible As Boolean
        Get
            Dim eVisibility = UserCodeCheckVisibility("Term5InvoiceLineID_Narrative")
            Select Case eVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.eNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.eYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.eMaybe
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        ' Nothing and "" compare equal here, so in Lookup mode an empty narrative
                        ' or a missing line hides the field.
                        If Term5InvoiceLineID_Narrative = vbNullString Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

    'Invoice Line linked columns
#Region "LedgerCode: linked tblDLInvoiceLine.LedgerCode as a LK"
    ''' <summary>
    ''' Guid columns expose only value, label and visibility, with no formatted text.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term5InvoiceLineID_LedgerCode As Guid
        Get
            ' Design mode returns a fixed GUID parsed from a literal, so the designer gets a value
            ' of the right type.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returning Nothing from a Guid property yields the default Guid value when there is
            ' no linked line.
            If Term5InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing

            Return Term5InvoiceLineID_DLInvoiceLineLK.LedgerCode
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_LedgerCode_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID_LedgerCode", strValue) = False Then Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_LedgerCode_Visible As Boolean
        Get
            Dim eVisibility = UserCodeCheckVisibility("Term5InvoiceLineID_LedgerCode")
            Select Case eVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.eNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.eYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.eMaybe
                    ' eMaybe yields True in both branches, so unlike the numeric and text columns
                    ' this Guid field is never hidden for being empty, in any view mode. Only the
                    ' hook's eNo hides it.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

    'Invoice Line linked columns
#Region "ServiceType: linked tblDLInvoiceLine.ServiceType as a LK"
    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term5InvoiceLineID_ServiceType As Guid
        Get
            ' Design mode returns the same kind of fixed parsed GUID as the ledger code.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing becomes the default Guid value for a missing line.
            If Term5InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing

            Return Term5InvoiceLineID_DLInvoiceLineLK.ServiceType
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_ServiceType_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID_ServiceType", strValue) = False Then Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_ServiceType_Visible As Boolean
        Get
            Dim eVisibility = UserCodeCheckVisibility("Term5InvoiceLineID_ServiceType")
            Select Case eVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.eNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.eYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.eMaybe
                    ' Lookup mode adds no emptiness test for this Guid, so eMaybe always shows the
                    ' field.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

    'Invoice Line linked columns
#Region "SourceType: linked tblDLInvoiceLine.SourceType as a LK"
    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term5InvoiceLineID_SourceType As Byte
        Get
            ' The string "0" converts to the Byte 0, which the formatted getter below renders as
            ' "Manual" at design time.
            If Bootstrapper.IsDesignMode Then Return "0"
            ' Nothing becomes the Byte 0 for a missing line, so without a hook override such a
            ' line is also shown as "Manual".
            If Term5InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing

            Return Term5InvoiceLineID_DLInvoiceLineLK.SourceType
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_SourceType_Formatted As String
        Get
            Dim strValue As String = ""
            ' The hook's text wins whenever it returns True. Otherwise the numeric source code is
            ' mapped to a fixed English name.
            If UserGetFormattedValue("Term5InvoiceLineID_SourceType", strValue) = False Then
                ' Case order has no effect because each Case matches one exact value. Codes 7 to
                ' 10, 14 and anything above 19 reach Case Else.
                Select Case Term5InvoiceLineID_SourceType
                    ' These names are literals returned as they are, not passed through
                    ' XperiosLanguage the way the labels are.
                    Case 0
                        Return "Manual"
                    Case 1
                        Return "Tuition Charge"
                    Case 11
                        Return "Audition"
                    Case 12
                        Return "Event Charge"
                    Case 13
                        Return "Study Charge"
                    Case 15
                        Return "Exam Session Charge"
                    Case 16
                        Return "Group Membership Extra"
                    Case 17
                        Return "Event Extra"
                    Case 18
                        Return "Exam Session Accompanist"
                    Case 19
                        Return "Delivery Charge"
                    Case 2
                        Return "Group Membership"
                    Case 3
                        Return "Hire Charge"
                    Case 4
                        Return "School Contract"
                    Case 5
                        Return "Tuition Subsidy"
                    Case 6
                        Return "Hire Subsidy"
                    Case Else
                        ' Unlisted codes yield an empty string rather than the number, so an
                        ' unknown source shows as blank.
                        Return ""
                End Select
            End If
            ' Reached only when the hook returned True, returning the text it supplied.
            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_SourceType_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID_SourceType", strValue) = False Then Return XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_SourceType_Visible As Boolean
        Get
            Dim eVisibility = UserCodeCheckVisibility("Term5InvoiceLineID_SourceType")
            Select Case eVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.eNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.eYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.eMaybe
                    ' The source type is never hidden for its value, because the Byte cannot be
                    ' empty and 0 is the valid "Manual" code.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


#Region "SourceType: Manual"
    ''' <summary>
    ''' Each SourceType option gets its own flag, keyed as the column key plus the option name
    ''' without spaces. It consults only the hook, since an option has no value to test, and eMaybe
    ''' therefore shows it.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_Manual_Visible As Boolean
        Get
            Dim eVisibility = UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_Manual")
            Select Case eVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.eNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.eYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.eMaybe
                    ' eMaybe shows the option regardless of view mode.
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "SourceType: Tuition Charge"
    ''' <summary>
    ''' Key for code 1: "Tuition Charge" loses its space, giving the suffix TuitionCharge.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_TuitionCharge_Visible As Boolean
        Get
            Dim eVisibility = UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_TuitionCharge")
            Select Case eVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.eNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.eYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.eMaybe
                    ' With no firm hook answer the option stays visible.
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "SourceType: Audition"
    ''' <summary>
    ''' Key suffix Audition matches code 11 in the formatted getter.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_Audition_Visible As Boolean
        Get
            Dim eVisibility = UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_Audition")
            Select Case eVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.eNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.eYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.eMaybe
                    ' eMaybe leaves the Audition option visible.
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "SourceType: Event Charge"
    ''' <summary>
    ''' Key suffix EventCharge corresponds to code 12.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_EventCharge_Visible As Boolean
        Get
            Dim eVisibility = UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_EventCharge")
            Select Case eVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.eNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.eYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.eMaybe
                    ' eMaybe keeps the Event Charge option visible.
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "SourceType: Study Charge"
    ''' <summary>
    ''' Key suffix StudyCharge corresponds to code 13.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_StudyCharge_Visible As Boolean
        Get
            Dim eVisibility = UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_StudyCharge")
            Select Case eVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.eNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.eYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.eMaybe
                    ' eMaybe keeps the Study Charge option visible.
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "SourceType: Exam Session Charge"
    ''' <summary>
    ''' Key suffix ExamSessionCharge corresponds to code 15.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_ExamSessionCharge_Visible As Boolean
        Get
            Dim eVisibility = UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_ExamSessionCharge")
            Select Case eVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.eNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.eYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.eMaybe
                    ' eMaybe keeps the Exam Session Charge option visible.
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "SourceType: Group Membership Extra"
    ''' <summary>
    ''' Key suffix GroupMembershipExtra corresponds to code 16.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_GroupMembershipExtra_Visible As Boolean
        Get
            Dim eVisibility = UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_GroupMembershipExtra")
            Select Case eVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.eNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.eYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.eMaybe
                    ' eMaybe keeps the Group Membership Extra option visible.
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "SourceType: Event Extra"
    ''' <summary>
    ''' Key suffix EventExtra corresponds to code 17.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_EventExtra_Visible As Boolean
        Get
            Dim eVisibility = UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_EventExtra")
            Select Case eVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.eNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.eYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.eMaybe
                    ' eMaybe keeps the Event Extra option visible.
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "SourceType: Exam Session Accompanist"
    ''' <summary>
    ''' Key suffix ExamSessionAccompanist corresponds to code 18. As with every option flag, a hook
    ''' answer outside the three states gives False.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_ExamSessionAccompanist_Visible As Boolean
        Get
            Dim eVisibility = UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_ExamSessionAccompanist")
            Select Case eVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.eNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.eYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.eMaybe
                    ' eMaybe keeps the Exam Session Accompanist option visible.
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#End Region

End Class
