Imports Tortenix.Xperios.Core

Partial Public Class GroupMemberViewModel
#Region "Term of Placement Invoice Line Discount"



    ''' <summary>
    ''' Term3InvoiceLine Discount Code ID - Visible.
    ''' </summary>
    ''' <returns>Control Visibility as 'Boolean'</returns>



    ''' <summary>
    ''' Term3InvoiceLine Discount Code Amt - Formatted Value.
    ''' </summary>
    ''' <value>Formatted as 'String'</value>
    ''' <returns>String</returns>



    ''' <summary>
    ''' Term3InvoiceLine Discount Code Amt - Visible.
    ''' </summary>
    ''' <returns>Control Visibility as 'Boolean'</returns>




    ''' <summary>
    ''' Term3InvoiceLine Discount Dsc - Visible.
    ''' </summary>
    ''' <returns>Control Visibility as 'Boolean'</returns>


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
            Return If(Term3InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountValue, 0F)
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
    ''' Term3InvoiceLine Sibling Discount - Formatted Value.
    ''' </summary>
    ''' <value>Formatted as 'String'</value>
    ''' <returns>String</returns>



    ''' <summary>
    ''' Term3InvoiceLine Sibling Discount - Visible.
    ''' </summary>
    ''' <returns>Control Visibility as 'Boolean'</returns>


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
            Return If(Term3InvoiceLineID_DLInvoiceLineLK?.MultiDiscountValue, 0F)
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
    ''' Term3InvoiceLine Multi Discount - Formatted Value.
    ''' </summary>
    ''' <value>Formatted as 'String'</value>
    ''' <returns>String</returns>



    ''' <summary>
    ''' Term3InvoiceLine Multi Discount - Visible.
    ''' </summary>
    ''' <returns>Control Visibility as 'Boolean'</returns>



    ''' <summary>
    ''' Term3InvoiceLine Discount - Formatted Value.
    ''' </summary>
    ''' <value>Formatted as 'String'</value>
    ''' <returns>String</returns>



    ''' <summary>
    ''' Term3InvoiceLine Discount - Visible.
    ''' </summary>
    ''' <returns>Control Visibility as 'Boolean'</returns>


#End Region


    ''' <summary>
    ''' Term3InvoiceLine Delivery Charge - Formatted Value.
    ''' </summary>
    ''' <value>Formatted as 'String'</value>
    ''' <returns>String</returns>



    ''' <summary>
    ''' Term3InvoiceLine Delivery Charge - Visible.
    ''' </summary>
    ''' <returns>Control Visibility as 'Boolean'</returns>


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
    ''' Term3InvoiceLine Goods Value - Formatted Value.
    ''' </summary>
    ''' <value>Formatted as 'String'</value>
    ''' <returns>String</returns>



    ''' <summary>
    ''' Term3InvoiceLine Goods Value - Visible.
    ''' </summary>
    ''' <returns>Control Visibility as 'Boolean'</returns>



    ''' <summary>
    ''' Term3InvoiceLine V.A.T. Value - Formatted Value.
    ''' </summary>
    ''' <value>Formatted as 'String'</value>
    ''' <returns>String</returns>



    ''' <summary>
    ''' Term3InvoiceLine V.A.T. Value - Visible.
    ''' </summary>
    ''' <returns>Control Visibility as 'Boolean'</returns>




    ''' <summary>
    ''' Term3InvoiceLine Narrative Dsc - Visible.
    ''' </summary>
    ''' <returns>Control Visibility as 'Boolean'</returns>

End Class
