' Exposes fields of the invoice line reached through Term4InvoiceLineID_DLInvoiceLineLK as
' read-only properties of GroupMemberViewModel, each with Label and Visible companions and, for
' numeric fields, a Formatted one, all built to the same pattern. A value property reads straight
' from the linked invoice line object, or returns a fixed placeholder when
' Bootstrapper.IsDesignMode is set. Formatted and Label properties first let the user-code hooks
' UserGetFormattedValue and UserGetLabelDsc supply the text, and fall back to String.Format or
' XperiosLanguage otherwise. Visible properties ask UserCodeCheckVisibility for an override and,
' when none is given, decide from ViewMode and the field's current value.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModel

    ''' <summary>
    ''' Visibility for the sibling discount amount, using the same three-way rule as every Visible
    ''' property below: an explicit Hide or Show from user code wins outright, and only Notspecified
    ''' falls through to the view-mode test.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get
            ' The string passed here is the key user code receives to identify the field; each
            ' Visible property in this file passes its own property name without the _Visible
            ' suffix.
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide                  'Hide it
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show                  'Show it
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified          'No override being use here
                    ' In insert mode a field is shown only when it already holds a value; in every
                    ' other view mode it is shown unconditionally.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.viewmodeInsert Then

                        ' A zero amount counts as empty, so on a new record a value of 0 returns
                        ' False while 5 returns True.
                        If Term4InvoiceLineID_SiblingDiscount = 0 Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True                                             'For show views, show the field 
                    End If

                ' Any enum value other than the three handled above hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#Region "LK Proxy Fields For Term4InvoiceLineID"

    ''' <summary>
    ''' The VSEditor attribute carries the source table, the column name and a MaxLength of 1 for
    ''' this string proxy.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)> Public ReadOnly Property Term4InvoiceLineID_MultiDiscountType As String
        Get
            ' In design mode a readable placeholder is returned so layouts show text without a
            ' loaded record; being non-empty, it also makes the insert-mode visibility test below
            ' return True.
            If Bootstrapper.IsDesignMode = True Then Return "(MultiDiscountType Value)"
            ' The null-conditional access yields Nothing when no invoice line is linked, instead
            ' of throwing on a missing object.
            Return Term4InvoiceLineID_DLInvoiceLineLK?.MultiDiscountType
        End Get
    End Property

    ''' <summary>
    ''' Caption for the field, resolved from user code first and then from the language strings.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscountType_Label() As String
        Get
            Dim ReturnValue As String = ""
            ' If the hook returns True, whatever ReturnValue holds after the call is used as is,
            ' even an empty string; only a False result triggers the language lookup.
            If Not UserGetLabelDsc("Term4InvoiceLineID_MultiDiscountType", ReturnValue) Then
                ' The first argument is the lookup key and the second the spaced display text
                ' supplied alongside it for this field.
                ReturnValue = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_MultiDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_MultiDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide                  'Hide it
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show                  'Show it
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified          'No override being use here
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.viewmodeInsert Then

                        ' In Visual Basic, comparing Nothing with an empty string by = gives True,
                        ' so a missing invoice line and an empty discount type both hide the field
                        ' in insert mode.
                        If Term4InvoiceLineID_MultiDiscountType = "" Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True                                             'For show views, show the field 
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Unlike the monetary proxies below, this value is a Single and its Formatted companion uses
    ''' no currency pattern.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountValue")> Public ReadOnly Property Term4InvoiceLineID_MultiDiscountValue As Single
        Get
            ' The placeholder 1 is non-zero, so in design mode the insert-mode visibility check
            ' treats the field as filled and shows it.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return Term4InvoiceLineID_DLInvoiceLineLK?.MultiDiscountValue
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_MultiDiscountValue_Formatted() As String
        Get
            Dim ReturnValue As String = ""
            ' User code can supply its own text for this value; the default formatting is used
            ' only when the hook returns False.
            If Not UserGetFormattedValue("Term4InvoiceLineID_MultiDiscountValue", ReturnValue) Then
                ' The plain {0} pattern gives the general numeric form, so 2.5 becomes 2.5 written
                ' with the current culture's decimal separator and no currency symbol.
                ReturnValue = String.Format("{0}", Term4InvoiceLineID_MultiDiscountValue)
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_MultiDiscountValue_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_MultiDiscountValue", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_MultiDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_MultiDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide                  'Hide it
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show                  'Show it
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified          'No override being use here
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.viewmodeInsert Then

                        ' The test is exact equality on the Single, so any non-zero fraction such
                        ' as 0.01 counts as filled and shows the field.
                        If Term4InvoiceLineID_MultiDiscountValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True                                             'For show views, show the field 
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Monetary proxy typed Decimal; the remaining proxies in this region share its shape,
    ''' differing only in column name, field key and label text.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")> Public ReadOnly Property Term4InvoiceLineID_MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return Term4InvoiceLineID_DLInvoiceLineLK?.MultiDiscount
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_MultiDiscount_Formatted() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_MultiDiscount", ReturnValue) Then
                ' The c pattern formats as currency in the current culture, so 12.5 shows as 12.50
                ' with the local currency symbol placed by that culture's rules.
                ReturnValue = String.Format("{0:c}", Term4InvoiceLineID_MultiDiscount)
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_MultiDiscount_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_MultiDiscount", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_MultiDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide                  'Hide it
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show                  'Show it
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified          'No override being use here
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.viewmodeInsert Then

                        ' With a Decimal, 0 and 0.00 compare equal, so a stored zero of any scale
                        ' hides the field in insert mode.
                        If Term4InvoiceLineID_MultiDiscount = 0 Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True                                             'For show views, show the field 
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Reads the line's Discount column; in design mode the placeholder 1 keeps Formatted producing
    ''' a currency string and Visible returning True.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")> Public ReadOnly Property Term4InvoiceLineID_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return Term4InvoiceLineID_DLInvoiceLineLK?.Discount
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_Discount_Formatted() As String
        Get
            Dim ReturnValue As String = ""
            ' A True result from UserGetFormattedValue replaces the currency text entirely, so
            ' custom formatting for this field is keyed by the string passed here.
            If Not UserGetFormattedValue("Term4InvoiceLineID_Discount", ReturnValue) Then
                ReturnValue = String.Format("{0:c}", Term4InvoiceLineID_Discount)
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_Discount_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_Discount", ReturnValue) Then
                ' Key and display text are identical here, unlike the multi-word fields where the
                ' text carries spaces.
                ReturnValue = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide                  'Hide it
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show                  'Show it
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified          'No override being use here
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.viewmodeInsert Then

                        ' Only exactly zero hides the field; a negative discount is non-zero and
                        ' is therefore shown in insert mode.
                        If Term4InvoiceLineID_Discount = 0 Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True                                             'For show views, show the field 
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Reads DeliveryCharge from the linked line with the same design-mode placeholder and
    ''' null-conditional access as the other proxies.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DeliveryCharge")> Public ReadOnly Property Term4InvoiceLineID_DeliveryCharge As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return Term4InvoiceLineID_DLInvoiceLineLK?.DeliveryCharge
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_DeliveryCharge_Formatted() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_DeliveryCharge", ReturnValue) Then
                ' For example 7.5 is shown as 7.50 with the current culture's currency symbol and
                ' grouping rules.
                ReturnValue = String.Format("{0:c}", Term4InvoiceLineID_DeliveryCharge)
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_DeliveryCharge_Label() As String
        Get
            Dim ReturnValue As String = ""
            ' The field key passed to the hook includes the Term4InvoiceLineID_ prefix, while the
            ' language key below is the bare column name.
            If Not UserGetLabelDsc("Term4InvoiceLineID_DeliveryCharge", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide                  'Hide it
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show                  'Show it
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified          'No override being use here
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.viewmodeInsert Then

                        ' Only exactly zero hides the field when inserting; a small charge such as
                        ' 0.01 is enough to show it.
                        If Term4InvoiceLineID_DeliveryCharge = 0 Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True                                             'For show views, show the field 
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblDLInvoiceLine", "UnitCharge")> Public ReadOnly Property Term4InvoiceLineID_UnitCharge As Decimal
        Get
            ' Design mode returns 1 here too, so every monetary proxy in this region renders as a
            ' one-unit currency amount in the designer.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return Term4InvoiceLineID_DLInvoiceLineLK?.UnitCharge
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_UnitCharge_Formatted() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_UnitCharge", ReturnValue) Then
                ' Formatted with the same currency pattern as the other monetary fields, so 3
                ' becomes 3.00 with the culture's symbol.
                ReturnValue = String.Format("{0:c}", Term4InvoiceLineID_UnitCharge)
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_UnitCharge_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_UnitCharge", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("UnitCharge", "Unit Charge")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_UnitCharge_Visible As Boolean
        Get
            ' Visibility override key for the unit charge; user code returning Show forces it
            ' visible even when the value is zero on insert.
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_UnitCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide                  'Hide it
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show                  'Show it
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified          'No override being use here
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.viewmodeInsert Then

                        ' Zero means no unit charge has been set, which hides the field on a new
                        ' record.
                        If Term4InvoiceLineID_UnitCharge = 0 Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True                                             'For show views, show the field 
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblDLInvoiceLine", "GoodsValue")> Public ReadOnly Property Term4InvoiceLineID_GoodsValue As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' Reads GoodsValue from the linked line; Nothing is returned through the
            ' null-conditional when no line is linked.
            Return Term4InvoiceLineID_DLInvoiceLineLK?.GoodsValue
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_GoodsValue_Formatted() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_GoodsValue", ReturnValue) Then
                ' Currency formatting follows the thread culture at the time the property is read,
                ' so the same value can render differently under another culture.
                ReturnValue = String.Format("{0:c}", Term4InvoiceLineID_GoodsValue)
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_GoodsValue_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_GoodsValue", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide                  'Hide it
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show                  'Show it
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified          'No override being use here
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.viewmodeInsert Then

                        ' When inserting, a zero goods value hides the field; any other amount,
                        ' positive or negative, shows it.
                        If Term4InvoiceLineID_GoodsValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True                                             'For show views, show the field 
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblDLInvoiceLine", "VATValue")> Public ReadOnly Property Term4InvoiceLineID_VATValue As Decimal
        Get
            ' The design-mode placeholder 1 matches the other monetary proxies so designer layouts
            ' show a sample amount.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return Term4InvoiceLineID_DLInvoiceLineLK?.VATValue
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_VATValue_Formatted() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_VATValue", ReturnValue) Then
                ' Formatted as currency like the other monetary values, so a VAT of 20 appears as
                ' 20.00 with the current culture's symbol.
                ReturnValue = String.Format("{0:c}", Term4InvoiceLineID_VATValue)
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_VATValue_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_VATValue", ReturnValue) Then
                ' Key and fallback text are both VATValue, so without a user-code label the
                ' caption shows the column name with no space.
                ReturnValue = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return ReturnValue
        End Get
    End Property

































#End Region

End Class
