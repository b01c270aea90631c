Imports Tortenix.Xperios.Core

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel
    ''' <summary>
    ''' Every field below follows one pattern: a value read from Term3InvoiceLineID_DLInvoiceLineLK,
    ''' plus _Label, _Visible and, for most fields, _Formatted. Each of these first asks a user hook
    ''' and uses the built-in behaviour only when the hook declines. A hook result therefore always
    ''' wins over the defaults written here.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_RemissionAmt_Visible() As Boolean
        Get

            ' A Hide or Show result from the user rule is final. Only Notspecified reaches the
            ' default logic, and any other result hides the control.
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only selector mode hides empty values. In every other view mode the control
                    ' is shown whatever the value.
                    If Me.ViewMode = UpdateableViewModelEnums.ViewModes.SelectorMode Then
                        'Only show the value IF it isn't Nothing, empty or "" (for strings).
                        If Term3InvoiceLineID_RemissionAmt = Nothing Then
                            ' In a VB comparison Nothing stands for the default of the property's
                            ' type, so this branch is taken when the value equals that default.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#Region "Term of Placement Invoice Line Discount"

    ''' <summary>
    ''' Term3InvoiceLine Discount Code ID.
    ''' </summary>
    ''' <value>Nullable Guid Value</value>
    ''' <returns>Nullable Guid</returns>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeID As Guid?
        Get
            ' In design mode a fixed sample is returned before the lookup is read, so the designer
            ' needs no loaded invoice line.
            If IsDesignMode Then
                Return CType(Guid.Parse("00000000-0000-0000-0000-000000000000"), Guid?)
            End If
            ' The ?. yields Nothing when no invoice line is loaded, and this Guid? property
            ' carries that as no value.
            Return Term3InvoiceLineID_DLInvoiceLineLK?.DiscountCodeID
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Discount Code ID - Label Value.
    ''' </summary>
    ''' <returns>String/Text Label</returns>
    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeID_Label As String
        Get
            Dim strDsc As String = ""
            ' A True result means strDsc holds the label to show, and it is returned as is. On
            ' False the language lookup is used with key "DiscountCodeID", and the English text is
            ' its fallback.
            If Not UserGetLabelDsc("Term3InvoiceLineID_DiscountCodeID", strDsc) Then
                Return XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return strDsc
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Discount Code ID - Visible.
    ''' </summary>
    ''' <returns>Control Visibility as 'Boolean'</returns>

    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeID_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: in selector mode with no user rule, a missing code hides the
                    ' control. In edit mode the same missing code still shows it.
                    If Me.ViewMode = UpdateableViewModelEnums.ViewModes.SelectorMode Then
                        'Only show the value IF it isn't Nothing, empty or "" (for strings).
                        If Not Term3InvoiceLineID_DiscountCodeID.HasValue Then
                            ' The test here is HasValue, not = Nothing, so any code that is
                            ' present shows the control and only a missing code hides it.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Discount Code Amt.
    ''' </summary>
    ''' <value>Decimal Value</value>
    ''' <returns>Decimal</returns>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeAmt As Decimal
        Get
            If IsDesignMode Then
                ' A nonzero sample gives the currency format something to render at design time.
                Return CType(1D, Decimal)
            End If
            Return Term3InvoiceLineID_DLInvoiceLineLK?.DiscountCodeAmt
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Discount Code Amt - Formatted Value.
    ''' </summary>
    ''' <value>Formatted as 'String'</value>
    ''' <returns>String</returns>

    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeAmt_Formatted() As String
        Get
            Dim strValue As String = ""
            ' The user hook may supply the whole text. When it returns False, the amount uses the
            ' current culture's currency format. For example, 12.5 renders as "£12.50" under en-GB
            ' and as "$12.50" under en-US.
            If Not Me.UserGetFormattedValue("Term3InvoiceLineID_DiscountCodeAmt", strValue) Then
                strValue = String.Format("{0:c}", Term3InvoiceLineID_DiscountCodeAmt)
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Discount Code Amt - Label Value.
    ''' </summary>
    ''' <returns>String/Text Label</returns>
    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim strDsc As String = ""
            ' The user label wins when the hook returns True. Otherwise the text comes from the
            ' language lookup, with "Discount Code Amt" as the fallback.
            If Not UserGetLabelDsc("Term3InvoiceLineID_DiscountCodeAmt", strDsc) Then
                Return XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return strDsc
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Discount Code Amt - Visible.
    ''' </summary>
    ''' <returns>Control Visibility as 'Boolean'</returns>

    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeAmt_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: in selector mode, an amount of 0 hides the control and 2.50 shows
                    ' it. Outside selector mode both are shown.
                    If Me.ViewMode = UpdateableViewModelEnums.ViewModes.SelectorMode Then
                        'Only show the value IF it isn't Nothing, empty or "" (for strings).
                        If Term3InvoiceLineID_DiscountCodeAmt = Nothing Then
                            ' For a Decimal, Nothing means 0D, so a zero amount counts as empty
                            ' here.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Discount Dsc.
    ''' </summary>
    ''' <value>String/Text Value</value>
    ''' <returns>String</returns>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term3InvoiceLineID_DiscountDsc As String
        Get
            If IsDesignMode Then
                ' The sample text stands in for the description only at design time. At run time
                ' the text comes from the invoice line.
                Return CType("(DiscountDsc Value)", String)
            End If
            ' This returns Nothing when no invoice line is loaded.
            Return Term3InvoiceLineID_DLInvoiceLineLK?.DiscountDsc
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Discount Dsc - Label Value.
    ''' </summary>
    ''' <returns>String/Text Label</returns>
    Public ReadOnly Property Term3InvoiceLineID_DiscountDsc_Label As String
        Get
            Dim strDsc As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_DiscountDsc", strDsc) Then
                ' Without a user label or a translation, this control reads "Discount", the same
                ' as the Discount field's label.
                Return XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return strDsc
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Discount Dsc - Visible.
    ''' </summary>
    ''' <returns>Control Visibility as 'Boolean'</returns>

    Public ReadOnly Property Term3InvoiceLineID_DiscountDsc_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = UpdateableViewModelEnums.ViewModes.SelectorMode Then
                        'Only show the value IF it isn't Nothing, empty or "" (for strings).
                        If Term3InvoiceLineID_DiscountDsc = "" Then
                            ' VB string equality treats Nothing as equal to "". A missing
                            ' description and an empty one both hide the control in selector mode.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Sibling Discount Type.
    ''' </summary>
    ''' <value>String/Text Value</value>
    ''' <returns>String</returns>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountType As String
        Get
            If IsDesignMode Then
                ' The "P" sample makes _Formatted show "Percentage" in the designer.
                Return CType("P", String)
            End If
            ' The attribute limits this to one character, read as a code by _Formatted.
            Return Term3InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountType
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Sibling Discount Type - Formatted Value.
    ''' </summary>
    ''' <value>Formatted as 'String'</value>
    ''' <returns>String</returns>

    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountType_Formatted() As String
        Get
            Dim strValue As String = ""
            ' A True result from the hook means strValue is returned exactly as the hook left it,
            ' and the mapping below is skipped.
            If Not Me.UserGetFormattedValue("Term3InvoiceLineID_SiblingDiscountType", strValue) Then
                If Term3InvoiceLineID_SiblingDiscountType Is Nothing Then
                    ' A missing code gives empty text rather than reaching the Select.
                    strValue = ""
                Else
                    ' Only the codes "P" and "V" are mapped. Any other code gives empty text.
                    ' These names are returned as written, not passed through XperiosLanguage as
                    ' the labels are.
                    Select Case Term3InvoiceLineID_SiblingDiscountType
                        Case "P"
                            strValue = "Percentage"
                        Case "V"
                            strValue = "Value"
                        Case Else
                            strValue = ""
                    End Select
                End If
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Sibling Discount Type - Label Value.
    ''' </summary>
    ''' <returns>String/Text Label</returns>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountType_Label As String
        Get
            Dim strDsc As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_SiblingDiscountType", strDsc) Then
                Return XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return strDsc
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Sibling Discount Type - Visible.
    ''' </summary>
    ''' <returns>Control Visibility as 'Boolean'</returns>

    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountType_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SiblingDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = UpdateableViewModelEnums.ViewModes.SelectorMode Then
                        'Only show the value IF it isn't Nothing, empty or "" (for strings).
                        If Term3InvoiceLineID_SiblingDiscountType = "" Then
                            ' A blank code hides the control in selector mode, just as a missing
                            ' one does.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Term3InvoiceLine Sibling Discount Type - Percentage - Visible.
    ''' </summary>
    ''' <returns>Control Visibility as 'Boolean'</returns>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountType_Percentage_Visible() As Boolean
        Get

            ' There is no value test here. With Notspecified this control is shown in every view
            ' mode, including selector mode, whatever the SiblingDiscountType code holds.
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SiblingDiscountType_Percentage")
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
    ''' Term3InvoiceLine Sibling Discount Type - Value - Visible.
    ''' </summary>
    ''' <returns>Control Visibility as 'Boolean'</returns>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountType_Value_Visible() As Boolean
        Get

            ' As with the Percentage control, visibility here depends only on the user rule, never
            ' on the stored code or value.
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SiblingDiscountType_Value")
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
    ''' Term3InvoiceLine Sibling Discount Value.
    ''' </summary>
    ''' <value>Single Value</value>
    ''' <returns>Single</returns>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountValue As Single
        Get
            If IsDesignMode Then
                ' A nonzero sample keeps the control visible and formatted at design time.
                Return CType(1.0F, Single)
            End If
            Return Term3InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountValue
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Sibling Discount Value - Formatted Value.
    ''' </summary>
    ''' <value>Formatted as 'String'</value>
    ''' <returns>String</returns>

    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountValue_Formatted() As String
        Get
            Dim strValue As String = ""
            If Not Me.UserGetFormattedValue("Term3InvoiceLineID_SiblingDiscountValue", strValue) Then
                ' "{0}" uses the general format of the current culture. For example, 12.5F gives
                ' "12.5", or "12,5" under a culture with a comma separator. No currency symbol or
                ' percent sign is added, whatever the type code says.
                strValue = String.Format("{0}", Term3InvoiceLineID_SiblingDiscountValue)
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Sibling Discount Value - Label Value.
    ''' </summary>
    ''' <returns>String/Text Label</returns>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountValue_Label As String
        Get
            Dim strDsc As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_SiblingDiscountValue", strDsc) Then
                Return XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If
            Return strDsc
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Sibling Discount Value - Visible.
    ''' </summary>
    ''' <returns>Control Visibility as 'Boolean'</returns>

    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountValue_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SiblingDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: in selector mode, 0.0 hides the control and 5.0 shows it.
                    If Me.ViewMode = UpdateableViewModelEnums.ViewModes.SelectorMode Then
                        'Only show the value IF it isn't Nothing, empty or "" (for strings).
                        If Term3InvoiceLineID_SiblingDiscountValue = Nothing Then
                            ' For a Single, Nothing means 0.0F, so a zero value counts as empty
                            ' here.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Sibling Discount.
    ''' </summary>
    ''' <value>Decimal Value</value>
    ''' <returns>Decimal</returns>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscount As Decimal
        Get
            If IsDesignMode Then
                ' A nonzero sample gives the currency format something to render at design time.
                Return CType(1D, Decimal)
            End If
            Return Term3InvoiceLineID_DLInvoiceLineLK?.SiblingDiscount
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Sibling Discount - Formatted Value.
    ''' </summary>
    ''' <value>Formatted as 'String'</value>
    ''' <returns>String</returns>

    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscount_Formatted() As String
        Get
            Dim strValue As String = ""
            If Not Me.UserGetFormattedValue("Term3InvoiceLineID_SiblingDiscount", strValue) Then
                ' This uses the current culture's currency format. For example, 3 renders as
                ' "£3.00" under en-GB.
                strValue = String.Format("{0:c}", Term3InvoiceLineID_SiblingDiscount)
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Sibling Discount - Label Value.
    ''' </summary>
    ''' <returns>String/Text Label</returns>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim strDsc As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_SiblingDiscount", strDsc) Then
                Return XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return strDsc
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Sibling Discount - Visible.
    ''' </summary>
    ''' <returns>Control Visibility as 'Boolean'</returns>

    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscount_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = UpdateableViewModelEnums.ViewModes.SelectorMode Then
                        'Only show the value IF it isn't Nothing, empty or "" (for strings).
                        If Term3InvoiceLineID_SiblingDiscount = Nothing Then
                            ' A zero sibling discount hides the control in selector mode, because
                            ' Nothing compares as 0D.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Multi Discount Type.
    ''' </summary>
    ''' <value>String/Text Value</value>
    ''' <returns>String</returns>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscountType As String
        Get
            If IsDesignMode Then
                ' The sample text stands in for the code only at design time. At run time the code
                ' comes from the invoice line.
                Return CType("(MultiDiscountType Value)", String)
            End If
            ' This returns Nothing when no invoice line is loaded.
            Return Term3InvoiceLineID_DLInvoiceLineLK?.MultiDiscountType
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Multi Discount Type - Label Value.
    ''' </summary>
    ''' <returns>String/Text Label</returns>
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscountType_Label As String
        Get
            Dim strDsc As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_MultiDiscountType", strDsc) Then
                Return XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If
            Return strDsc
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Multi Discount Type - Visible.
    ''' </summary>
    ''' <returns>Control Visibility as 'Boolean'</returns>

    Public ReadOnly Property Term3InvoiceLineID_MultiDiscountType_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_MultiDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = UpdateableViewModelEnums.ViewModes.SelectorMode Then
                        'Only show the value IF it isn't Nothing, empty or "" (for strings).
                        If Term3InvoiceLineID_MultiDiscountType = "" Then
                            ' A missing or empty code hides the control in selector mode, because
                            ' Nothing equals "" in VB.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Multi Discount Value.
    ''' </summary>
    ''' <value>Single Value</value>
    ''' <returns>Single</returns>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscountValue As Single
        Get
            If IsDesignMode Then
                ' A nonzero sample keeps the control visible and formatted at design time.
                Return CType(1.0F, Single)
            End If
            Return Term3InvoiceLineID_DLInvoiceLineLK?.MultiDiscountValue
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Multi Discount Value - Formatted Value.
    ''' </summary>
    ''' <value>Formatted as 'String'</value>
    ''' <returns>String</returns>

    Public ReadOnly Property Term3InvoiceLineID_MultiDiscountValue_Formatted() As String
        Get
            Dim strValue As String = ""
            If Not Me.UserGetFormattedValue("Term3InvoiceLineID_MultiDiscountValue", strValue) Then
                ' This is a plain number in the current culture, with no currency symbol or
                ' percent sign. For example, 10.0F gives "10".
                strValue = String.Format("{0}", Term3InvoiceLineID_MultiDiscountValue)
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Multi Discount Value - Label Value.
    ''' </summary>
    ''' <returns>String/Text Label</returns>
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscountValue_Label As String
        Get
            Dim strDsc As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_MultiDiscountValue", strDsc) Then
                Return XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If
            Return strDsc
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Multi Discount Value - Visible.
    ''' </summary>
    ''' <returns>Control Visibility as 'Boolean'</returns>

    Public ReadOnly Property Term3InvoiceLineID_MultiDiscountValue_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_MultiDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = UpdateableViewModelEnums.ViewModes.SelectorMode Then
                        'Only show the value IF it isn't Nothing, empty or "" (for strings).
                        If Term3InvoiceLineID_MultiDiscountValue = Nothing Then
                            ' For a Single, Nothing means 0.0F, so a zero multi discount value
                            ' hides the control in selector mode.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Multi Discount.
    ''' </summary>
    ''' <value>Decimal Value</value>
    ''' <returns>Decimal</returns>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscount As Decimal
        Get
            If IsDesignMode Then
                Return CType(1D, Decimal)
            End If
            Return Term3InvoiceLineID_DLInvoiceLineLK?.MultiDiscount
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Multi Discount - Formatted Value.
    ''' </summary>
    ''' <value>Formatted as 'String'</value>
    ''' <returns>String</returns>

    Public ReadOnly Property Term3InvoiceLineID_MultiDiscount_Formatted() As String
        Get
            Dim strValue As String = ""
            If Not Me.UserGetFormattedValue("Term3InvoiceLineID_MultiDiscount", strValue) Then
                ' This uses the current culture's currency format. For example, 7.25 renders as
                ' "$7.25" under en-US.
                strValue = String.Format("{0:c}", Term3InvoiceLineID_MultiDiscount)
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Multi Discount - Label Value.
    ''' </summary>
    ''' <returns>String/Text Label</returns>
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim strDsc As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_MultiDiscount", strDsc) Then
                Return XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return strDsc
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Multi Discount - Visible.
    ''' </summary>
    ''' <returns>Control Visibility as 'Boolean'</returns>

    Public ReadOnly Property Term3InvoiceLineID_MultiDiscount_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = UpdateableViewModelEnums.ViewModes.SelectorMode Then
                        'Only show the value IF it isn't Nothing, empty or "" (for strings).
                        If Term3InvoiceLineID_MultiDiscount = Nothing Then
                            ' A zero multi discount hides the control in selector mode, because
                            ' Nothing compares as 0D.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Discount.
    ''' </summary>
    ''' <value>Decimal Value</value>
    ''' <returns>Decimal</returns>
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term3InvoiceLineID_Discount As Decimal
        Get
            If IsDesignMode Then
                Return CType(1D, Decimal)
            End If
            Return Term3InvoiceLineID_DLInvoiceLineLK?.Discount
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Discount - Formatted Value.
    ''' </summary>
    ''' <value>Formatted as 'String'</value>
    ''' <returns>String</returns>

    Public ReadOnly Property Term3InvoiceLineID_Discount_Formatted() As String
        Get
            Dim strValue As String = ""
            If Not Me.UserGetFormattedValue("Term3InvoiceLineID_Discount", strValue) Then
                ' The user hook may supply the text. Otherwise the discount is shown in the
                ' current culture's currency format.
                strValue = String.Format("{0:c}", Term3InvoiceLineID_Discount)
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Discount - Label Value.
    ''' </summary>
    ''' <returns>String/Text Label</returns>
    Public ReadOnly Property Term3InvoiceLineID_Discount_Label As String
        Get
            Dim strDsc As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_Discount", strDsc) Then
                ' The key and its fallback text are both "Discount".
                Return XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return strDsc
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Discount - Visible.
    ''' </summary>
    ''' <returns>Control Visibility as 'Boolean'</returns>

    Public ReadOnly Property Term3InvoiceLineID_Discount_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = UpdateableViewModelEnums.ViewModes.SelectorMode Then
                        'Only show the value IF it isn't Nothing, empty or "" (for strings).
                        If Term3InvoiceLineID_Discount = Nothing Then
                            ' A zero discount hides the control in selector mode. Outside selector
                            ' mode it is shown even at 0.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Term3InvoiceLine Delivery Charge.
    ''' </summary>
    ''' <value>Decimal Value</value>
    ''' <returns>Decimal</returns>
    <VSEditor("tblDLInvoiceLine", "DeliveryCharge")>
    Public ReadOnly Property Term3InvoiceLineID_DeliveryCharge As Decimal
        Get
            If IsDesignMode Then
                ' A nonzero sample gives the currency format something to render at design time.
                Return CType(1D, Decimal)
            End If
            Return Term3InvoiceLineID_DLInvoiceLineLK?.DeliveryCharge
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Delivery Charge - Formatted Value.
    ''' </summary>
    ''' <value>Formatted as 'String'</value>
    ''' <returns>String</returns>

    Public ReadOnly Property Term3InvoiceLineID_DeliveryCharge_Formatted() As String
        Get
            Dim strValue As String = ""
            If Not Me.UserGetFormattedValue("Term3InvoiceLineID_DeliveryCharge", strValue) Then
                ' This uses the current culture's currency format. For example, 4.5 renders as
                ' "£4.50" under en-GB.
                strValue = String.Format("{0:c}", Term3InvoiceLineID_DeliveryCharge)
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Delivery Charge - Label Value.
    ''' </summary>
    ''' <returns>String/Text Label</returns>
    Public ReadOnly Property Term3InvoiceLineID_DeliveryCharge_Label As String
        Get
            Dim strDsc As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_DeliveryCharge", strDsc) Then
                Return XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
            End If
            Return strDsc
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Delivery Charge - Visible.
    ''' </summary>
    ''' <returns>Control Visibility as 'Boolean'</returns>

    Public ReadOnly Property Term3InvoiceLineID_DeliveryCharge_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: in selector mode, a delivery charge of 0 hides the control and 4.50
                    ' shows it. In edit mode both are shown.
                    If Me.ViewMode = UpdateableViewModelEnums.ViewModes.SelectorMode Then
                        'Only show the value IF it isn't Nothing, empty or "" (for strings).
                        If Term3InvoiceLineID_DeliveryCharge = Nothing Then
                            ' For a Decimal, Nothing means 0D, so a zero charge counts as empty
                            ' here.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Unit Charge.
    ''' </summary>
    ''' <value>Decimal Value</value>
    ''' <returns>Decimal</returns>
    <VSEditor("tblDLInvoiceLine", "UnitCharge")>
    Public ReadOnly Property Term3InvoiceLineID_UnitCharge As Decimal
        Get
            If IsDesignMode Then
                Return CType(1D, Decimal)
            End If
            Return Term3InvoiceLineID_DLInvoiceLineLK?.UnitCharge
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Unit Charge - Formatted Value.
    ''' </summary>
    ''' <value>Formatted as 'String'</value>
    ''' <returns>String</returns>

    Public ReadOnly Property Term3InvoiceLineID_UnitCharge_Formatted() As String
        Get
            Dim strValue As String = ""
            If Not Me.UserGetFormattedValue("Term3InvoiceLineID_UnitCharge", strValue) Then
                ' The user hook may supply the text. Otherwise the unit charge is shown in the
                ' current culture's currency format.
                strValue = String.Format("{0:c}", Term3InvoiceLineID_UnitCharge)
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Unit Charge - Label Value.
    ''' </summary>
    ''' <returns>String/Text Label</returns>
    Public ReadOnly Property Term3InvoiceLineID_UnitCharge_Label As String
        Get
            Dim strDsc As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_UnitCharge", strDsc) Then
                Return XperiosLanguage.GetLanguageString("UnitCharge", "Unit Charge")
            End If
            Return strDsc
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Unit Charge - Visible.
    ''' </summary>
    ''' <returns>Control Visibility as 'Boolean'</returns>

    Public ReadOnly Property Term3InvoiceLineID_UnitCharge_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_UnitCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = UpdateableViewModelEnums.ViewModes.SelectorMode Then
                        'Only show the value IF it isn't Nothing, empty or "" (for strings).
                        If Term3InvoiceLineID_UnitCharge = Nothing Then
                            ' A zero unit charge hides the control in selector mode, because
                            ' Nothing compares as 0D.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Goods Value.
    ''' </summary>
    ''' <value>Decimal Value</value>
    ''' <returns>Decimal</returns>
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term3InvoiceLineID_GoodsValue As Decimal
        Get
            If IsDesignMode Then
                Return CType(1D, Decimal)
            End If
            Return Term3InvoiceLineID_DLInvoiceLineLK?.GoodsValue
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Goods Value - Formatted Value.
    ''' </summary>
    ''' <value>Formatted as 'String'</value>
    ''' <returns>String</returns>

    Public ReadOnly Property Term3InvoiceLineID_GoodsValue_Formatted() As String
        Get
            Dim strValue As String = ""
            If Not Me.UserGetFormattedValue("Term3InvoiceLineID_GoodsValue", strValue) Then
                ' The user hook may supply the text. Otherwise the goods value is shown in the
                ' current culture's currency format.
                strValue = String.Format("{0:c}", Term3InvoiceLineID_GoodsValue)
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Goods Value - Label Value.
    ''' </summary>
    ''' <returns>String/Text Label</returns>
    Public ReadOnly Property Term3InvoiceLineID_GoodsValue_Label As String
        Get
            Dim strDsc As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_GoodsValue", strDsc) Then
                Return XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return strDsc
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Goods Value - Visible.
    ''' </summary>
    ''' <returns>Control Visibility as 'Boolean'</returns>

    Public ReadOnly Property Term3InvoiceLineID_GoodsValue_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = UpdateableViewModelEnums.ViewModes.SelectorMode Then
                        'Only show the value IF it isn't Nothing, empty or "" (for strings).
                        If Term3InvoiceLineID_GoodsValue = Nothing Then
                            ' A zero goods value hides the control in selector mode, because
                            ' Nothing compares as 0D.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine V.A.T. Value.
    ''' </summary>
    ''' <value>Decimal Value</value>
    ''' <returns>Decimal</returns>
    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term3InvoiceLineID_VATValue As Decimal
        Get
            If IsDesignMode Then
                Return CType(1D, Decimal)
            End If
            Return Term3InvoiceLineID_DLInvoiceLineLK?.VATValue
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine V.A.T. Value - Formatted Value.
    ''' </summary>
    ''' <value>Formatted as 'String'</value>
    ''' <returns>String</returns>

    Public ReadOnly Property Term3InvoiceLineID_VATValue_Formatted() As String
        Get
            Dim strValue As String = ""
            If Not Me.UserGetFormattedValue("Term3InvoiceLineID_VATValue", strValue) Then
                ' The user hook may supply the text. Otherwise the VAT value is shown in the
                ' current culture's currency format, so 0 renders as "£0.00" under en-GB.
                strValue = String.Format("{0:c}", Term3InvoiceLineID_VATValue)
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine V.A.T. Value - Label Value.
    ''' </summary>
    ''' <returns>String/Text Label</returns>
    Public ReadOnly Property Term3InvoiceLineID_VATValue_Label As String
        Get
            Dim strDsc As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_VATValue", strDsc) Then
                ' The fallback text equals the key, so without a user label or a translation the
                ' label reads "VATValue".
                Return XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return strDsc
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine V.A.T. Value - Visible.
    ''' </summary>
    ''' <returns>Control Visibility as 'Boolean'</returns>

    Public ReadOnly Property Term3InvoiceLineID_VATValue_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = UpdateableViewModelEnums.ViewModes.SelectorMode Then
                        'Only show the value IF it isn't Nothing, empty or "" (for strings).
                        If Term3InvoiceLineID_VATValue = Nothing Then
                            ' A zero VAT value hides the control in selector mode, even though its
                            ' formatted text would show a zero amount.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Narrative Dsc.
    ''' </summary>
    ''' <value>String/Text Value</value>
    ''' <returns>String</returns>
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=255)>
    Public ReadOnly Property Term3InvoiceLineID_Narrative As String
        Get
            If IsDesignMode Then
                ' The sample text stands in for the narrative only at design time.
                Return CType("(Narrative Value)", String)
            End If
            ' This returns Nothing when no invoice line is loaded. The attribute caps the text at
            ' 255 characters.
            Return Term3InvoiceLineID_DLInvoiceLineLK?.Narrative
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Narrative Dsc - Label Value.
    ''' </summary>
    ''' <returns>String/Text Label</returns>
    Public ReadOnly Property Term3InvoiceLineID_Narrative_Label As String
        Get
            Dim strDsc As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_Narrative", strDsc) Then
                Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return strDsc
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLine Narrative Dsc - Visible.
    ''' </summary>
    ''' <returns>Control Visibility as 'Boolean'</returns>

    Public ReadOnly Property Term3InvoiceLineID_Narrative_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = UpdateableViewModelEnums.ViewModes.SelectorMode Then
                        'Only show the value IF it isn't Nothing, empty or "" (for strings).
                        If Term3InvoiceLineID_Narrative = "" Then
                            ' VB string equality treats Nothing as equal to "". A missing
                            ' narrative and an empty one both hide the control in selector mode.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
End Class
