Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

#Region " Properties "

    ''' <summary>
    ''' Each field below follows one pattern: a value read from Term1InvoiceLineID_DLInvoiceLineLK,
    ''' a _Label, sometimes a _Formatted text, and a _Visible rule. The visibility rule is
    ''' tri-state. User code can force Hidden or Visible. Default applies the field's own rule, and
    ''' any other result hides the field.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Outside entry view, Default always shows the field, even when it is blank.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryView Then
                        ' In entry view an unset description is hidden. VB string equality treats
                        ' Nothing as equal to "", so the field is also hidden when no invoice line
                        ' is loaded and the lookup yields Nothing.
                        If Me.Term1InvoiceLineID_DiscountDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                ' A result other than Hidden, Visible or Default hides the field rather than
                ' showing it.
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType As String
        Get
            ' Design mode returns sample values so layouts render without data. "P" is one of the
            ' two codes the formatter maps, so the designer shows "Percentage".
            If Bootstrapper.IsDesignMode = True Then Return "P"
            ' The null-conditional gives Nothing when no invoice line is loaded, so callers of
            ' this string can see Nothing as well as "".
            Return Term1InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountType
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Formatted As String
        Get
            Dim str As String = ""
            ' UserGetFormattedValue lets user code supply the text through str. The built-in
            ' mapping below runs only when it returns False, so a user value always wins.
            If UserGetFormattedValue("Term1InvoiceLineID_SiblingDiscountType", str) = False Then
                If Me.Term1InvoiceLineID_SiblingDiscountType Is Nothing Then
                    str = ""
                Else
                    ' Only "P" and "V" have display text. Any other code shows as blank, not as
                    ' the raw code, so a new code needs a Case here before it can be seen.
                    Select Case Me.Term1InvoiceLineID_SiblingDiscountType
                        Case "P" : str = "Percentage"
                        Case "V" : str = "Value"
                        Case Else : str = ""
                    End Select
                End If
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Label As String
        Get
            Dim str As String = ""
            ' The user-supplied label is used first. Otherwise the language string is looked up by
            ' column name, with the English text as its default.
            If UserGetLabelDsc("Term1InvoiceLineID_SiblingDiscountType", str) = False Then str = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            Return str
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryView Then
                        ' The same entry-view rule as the description applies: Nothing or "" hides
                        ' the type.
                        If Me.Term1InvoiceLineID_SiblingDiscountType = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Percentage_Visible As Boolean
        Get
            ' This flag does not look at the current discount type. With Default it is always
            ' True, whether the type is "P", "V" or unset.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscountType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Value_Visible As Boolean
        Get
            ' Like the Percentage flag, Default shows this regardless of the current type.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscountType_Value")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1.0F
            Return Term1InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountValue
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue_Formatted As String
        Get
            Dim str As String = ""
            ' "{0}" formats the Single with no fixed decimals and no unit, so 2.5 shows as "2.5"
            ' and 10 shows as "10". No % sign or currency symbol is added.
            If UserGetFormattedValue("Term1InvoiceLineID_SiblingDiscountValue", str) = False Then str = String.Format("{0}", Me.Term1InvoiceLineID_SiblingDiscountValue)
            Return str
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_SiblingDiscountValue", str) = False Then str = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            Return str
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryView Then
                        ' This is an exact comparison with zero. In entry view only a value of
                        ' exactly 0 hides the field, so 0.001 still shows.
                        If Me.Term1InvoiceLineID_SiblingDiscountValue = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1.0D
            Return Term1InvoiceLineID_DLInvoiceLineLK?.SiblingDiscount
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount_Formatted As String
        Get
            Dim str As String = ""
            ' "{0:c}" uses the current culture's currency symbol and decimal places. For example,
            ' 12.5 shows as 12.50 with that culture's symbol, and the text changes when the thread
            ' culture changes.
            If UserGetFormattedValue("Term1InvoiceLineID_SiblingDiscount", str) = False Then str = String.Format("{0:c}", Me.Term1InvoiceLineID_SiblingDiscount)
            Return str
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_SiblingDiscount", str) = False Then str = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            Return str
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryView Then
                        ' In entry view a zero discount is hidden. Other views always show it,
                        ' including as a zero currency amount.
                        If Me.Term1InvoiceLineID_SiblingDiscount = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountType As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(MultiDiscountType Value)"
            Return Term1InvoiceLineID_DLInvoiceLineLK?.MultiDiscountType
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountType_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_MultiDiscountType", str) = False Then str = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            Return str
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_MultiDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryView Then
                        ' Nothing or "" hides the multi discount type in entry view, as with the
                        ' sibling type.
                        If Me.Term1InvoiceLineID_MultiDiscountType = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1.0F
            Return Term1InvoiceLineID_DLInvoiceLineLK?.MultiDiscountValue
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue_Formatted As String
        Get
            Dim str As String = ""
            ' Like the sibling value, the Single is shown without a unit or fixed decimals, so
            ' 12.5 shows as "12.5".
            If UserGetFormattedValue("Term1InvoiceLineID_MultiDiscountValue", str) = False Then str = String.Format("{0}", Me.Term1InvoiceLineID_MultiDiscountValue)
            Return str
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_MultiDiscountValue", str) = False Then str = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            Return str
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_MultiDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryView Then
                        ' An exact zero hides the field in entry view, and any non-zero value
                        ' shows it.
                        If Me.Term1InvoiceLineID_MultiDiscountValue = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1.0D
            Return Term1InvoiceLineID_DLInvoiceLineLK?.MultiDiscount
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount_Formatted As String
        Get
            Dim str As String = ""
            ' The currency format depends on the current culture, as with the sibling discount.
            If UserGetFormattedValue("Term1InvoiceLineID_MultiDiscount", str) = False Then str = String.Format("{0:c}", Me.Term1InvoiceLineID_MultiDiscount)
            Return str
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_MultiDiscount", str) = False Then str = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            Return str
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryView Then
                        ' A zero multi discount is hidden in entry view only.
                        If Me.Term1InvoiceLineID_MultiDiscount = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term1InvoiceLineID_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1.0D
            Return Term1InvoiceLineID_DLInvoiceLineLK?.Discount
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Discount_Formatted As String
        Get
            Dim str As String = ""
            ' This is the currency format for the overall discount amount. It uses the current
            ' culture, like the other Decimal fields.
            If UserGetFormattedValue("Term1InvoiceLineID_Discount", str) = False Then str = String.Format("{0:c}", Me.Term1InvoiceLineID_Discount)
            Return str
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Discount_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_Discount", str) = False Then str = XperiosLanguage.GetLanguageString("Discount", "Discount")
            Return str
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryView Then
                        ' A zero overall discount is hidden in entry view only.
                        If Me.Term1InvoiceLineID_Discount = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term1InvoiceLineID_GoodsValue As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1.0D
            Return Term1InvoiceLineID_DLInvoiceLineLK?.GoodsValue
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_GoodsValue_Formatted As String
        Get
            Dim str As String = ""
            ' The goods value uses the same culture-dependent currency format.
            If UserGetFormattedValue("Term1InvoiceLineID_GoodsValue", str) = False Then str = String.Format("{0:c}", Me.Term1InvoiceLineID_GoodsValue)
            Return str
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_GoodsValue_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_GoodsValue", str) = False Then str = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            Return str
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryView Then
                        ' A zero goods value is hidden in entry view, so a zero-priced line shows
                        ' no goods value there.
                        If Me.Term1InvoiceLineID_GoodsValue = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term1InvoiceLineID_VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1.0D
            Return Term1InvoiceLineID_DLInvoiceLineLK?.VATValue
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_VATValue_Formatted As String
        Get
            Dim str As String = ""
            ' The VAT value uses the same culture-dependent currency format.
            If UserGetFormattedValue("Term1InvoiceLineID_VATValue", str) = False Then str = String.Format("{0:c}", Me.Term1InvoiceLineID_VATValue)
            Return str
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_VATValue_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_VATValue", str) = False Then str = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            Return str
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryView Then
                        ' A zero VAT value is hidden in entry view only. Other views show it as a
                        ' zero amount.
                        If Me.Term1InvoiceLineID_VATValue = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=255)>
    Public ReadOnly Property Term1InvoiceLineID_Narrative As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Narrative Value)"
            Return Term1InvoiceLineID_DLInvoiceLineLK?.Narrative
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Narrative_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_Narrative", str) = False Then str = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            Return str
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryView Then
                        ' A blank or Nothing narrative is hidden in entry view, using the same
                        ' string equality as the other text fields.
                        If Me.Term1InvoiceLineID_Narrative = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term1InvoiceLineID_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Term1InvoiceLineID_DLInvoiceLineLK?.LedgerCode
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_LedgerCode_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_LedgerCode", str) = False Then str = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            Return str
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryView Then
                        ' Both branches return True, so under Default the ledger code shows in
                        ' every view whatever its value. No empty-value check hides it.
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term1InvoiceLineID_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Term1InvoiceLineID_DLInvoiceLineLK?.ServiceType
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_ServiceType_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_ServiceType", str) = False Then str = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Return str
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryView Then
                        ' Under Default the service type always shows, as with the ledger code.
                        ' Neither view mode hides it.
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term1InvoiceLineID_SourceType As Byte
        Get
            ' The design-mode sample 0 is a mapped code, so the designer shows "Manual".
            If Bootstrapper.IsDesignMode = True Then Return 0
            Return Term1InvoiceLineID_DLInvoiceLineLK?.SourceType
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SourceType_Formatted As String
        Get
            Dim str As String = ""
            If UserGetFormattedValue("Term1InvoiceLineID_SourceType", str) = False Then
                ' The codes are listed out of numeric order. Select Case takes the first matching
                ' Case and every value is distinct, so the order has no effect. Codes with no Case
                ' show blank: 7 to 10, 14, and 20 and above. For example, 12 shows "Event Charge".
                Select Case Me.Term1InvoiceLineID_SourceType
                    Case 0 : str = "Manual"
                    Case 1 : str = "Tuition Charge"
                    Case 11 : str = "Audition"
                    Case 12 : str = "Event Charge"
                    Case 13 : str = "Study Charge"
                    Case 15 : str = "Exam Session Charge"
                    Case 16 : str = "Group Membership Extra"
                    Case 17 : str = "Event Extra"
                    Case 18 : str = "Exam Session Accompanist"
                    Case 19 : str = "Delivery Charge"
                    Case 2 : str = "Group Membership"
                    Case 3 : str = "Hire Charge"
                    Case 4 : str = "School Contract"
                    Case 5 : str = "Tuition Subsidy"
                    Case 6 : str = "Hire Subsidy"
                    Case Else : str = ""
                End Select
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SourceType_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_SourceType", str) = False Then str = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            Return str
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryView Then
                        ' Unlike the numeric fields, zero is not hidden in entry view, because 0
                        ' is a mapped code ("Manual"). Under Default the source type is always
                        ' shown.
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SourceType_Manual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_Manual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                ' Under Default the Manual flag is always True, whatever the current source type
                ' is.
                Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

End Class
