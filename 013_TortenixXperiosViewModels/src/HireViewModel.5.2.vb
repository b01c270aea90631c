' Exposes the discount and charge columns of the term-1 invoice line linked to this hire record as
' read-only, display-ready properties. Most columns follow one pattern: a raw property reads the
' column from Term1InvoiceLineID_DLInvoiceLineLK, or returns a fixed sample in design mode. A
' _Formatted and a _Label property first try a user override keyed by the raw property's name,
' then fall back to default formatting or the language table. A _Visible property lets user code
' decide first, then applies the view-mode rule. Nothing here stores state, so every read is
' recomputed from the current lookup.
#Region " Imports "

Imports System.Drawing
Imports System.ComponentModel.DataAnnotations

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

#End Region

Partial Public Class HireViewModel

#Region " Invoice Line - Bursary 1 "

#Region " Invoice Line - Bursary 1 - Amount "





#End Region

#Region " Invoice Line - Bursary 2 - Amount "





#End Region

#Region " Invoice Line - Bursary 1 - Remission "




#End Region

#Region " Invoice Line - Bursary 1 - Remission Amt "





#End Region

#Region " Invoice Line - Bursary 1 - Discount Code ID "




#End Region

#Region " Invoice Line - Bursary 1 - Discount Code - Amount "





#End Region

#Region " Invoice Line - Bursary 1 - Discount Dsc"




#End Region

#Region " Invoice Line - Bursary 1 - Sibling Discount Type "

    ''' <summary> Only Used for User Code </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType As String
        Get
            ' The designer has no loaded invoice line, so a fixed code is returned before the
            ' lookup is touched. "P" is one of the two codes the formatted property maps, so the
            ' designer shows "Percentage".
            If Bootstrapper.IsDesignMode Then Return "P"

            ' The null-conditional read yields Nothing when no invoice line is linked, so callers
            ' of this property must allow for a null string.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountType
        End Get
    End Property

    ''' <summary>
    ''' Turns the one-character discount type code into a display word. A user-defined format for
    ''' the same property name wins over the built-in mapping.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Formatted As String
        Get
            Dim userform As String = ""
            ' When the override lookup reports True, the out-filled text is returned exactly as
            ' given, even if it is empty, and the code mapping below is skipped.
            If UserGetFormattedValue("Term1InvoiceLineID_SiblingDiscountType", userform) Then Return userform
            ' Returns early for a missing invoice line or a null column, so the Select only ever
            ' sees a real code.
            If Term1InvoiceLineID_SiblingDiscountType Is Nothing Then Return ""
            ' Only two codes have a display word: "P" gives "Percentage" and "V" gives "Value".
            ' Any other code, for example "X", shows as an empty string rather than the raw code.
            Select Case Term1InvoiceLineID_SiblingDiscountType
                Case "P" : Return "Percentage"
                Case "V" : Return "Value"
                Case Else : Return ""
            End Select
        End Get
    End Property

    ''' <summary> Discount Type Column Label</summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Label As String
        Get
            '/// If the user language has been modified for the label then return it 11904
            Dim userlabel As String = ""
            ' The override key is the full property name, so a user label here does not affect
            ' other properties that show the same column.
            If UserGetLabelDsc("Term1InvoiceLineID_SiblingDiscountType", userlabel) Then Return userlabel

            ' The language key is the bare column name, not the property name used for the
            ' override. The second argument is the text returned when the language table has no
            ' entry.
            Return XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
        End Get
    End Property

    ''' <summary>
    ''' An explicit Hide or Show from user code settles visibility outright. The view-mode rule
    ''' applies only when user code leaves it unspecified.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Visible As Boolean
        Get
            '/// Specified
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' With no user decision, the field is shown unless the view-mode rule below hides
                ' it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    '/// Hide on special View Mode
                    Select Case ViewMode
                        ' Only Update mode can hide the field. Every other view mode skips this
                        ' block and reaches the Return True below.
                        Case ViewModeEnum.Update

                            ' VB string equality treats Nothing as equal to "", so both a missing
                            ' invoice line and an empty type code hide the field in Update mode.
                            If Term1InvoiceLineID_SiblingDiscountType = "" Then
                                Return False
                            Else
                                Return True
                            End If

                    End Select

                    Return True
            End Select

            ' Reached only when the visibility check returns something other than the three
            ' handled results. Such a result hides the field.
            Return False
        End Get
    End Property

#Region " Invoice Line - Bursary 1 - Sibling Discount Type - Percentage "

    ''' <summary>
    ''' Visibility of the Percentage choice is left wholly to user code. Unlike the parent type
    ''' field there is no view-mode rule, so it shows in Update mode even when no type code is set.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Percentage_Visible As Boolean
        Get
            '/// Specified
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscountType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select

            ' Only a visibility result outside the three handled cases lands here and hides the
            ' choice.
            Return False
        End Get
    End Property

#End Region

#Region " Invoice Line - Bursary 1 - Sibling Discount Type - Value "

    ''' <summary>
    ''' Mirrors the Percentage choice: user code may hide or show it, and otherwise it is always
    ''' shown, whatever the view mode or stored type code.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Value_Visible As Boolean
        Get
            '/// Specified
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscountType_Value")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select

            Return False
        End Get
    End Property

#End Region

#End Region

#Region " Invoice Line - Bursary 1 - Sibling Discount Value "

    ''' <summary> Sibling Discount Value  </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue As Single
        Get
            ' A non-zero sample gives the designer something to lay out and keeps the Update-mode
            ' rule from hiding the field at design time.
            If Bootstrapper.IsDesignMode Then Return 1

            ' Reads the stored sibling discount figure from the linked invoice line. Whether it is
            ' a percentage or a value is told by the type code above, not by this number.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountValue
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue_Formatted As String
        Get
            Dim userform As String = ""
            ' A user-supplied format replaces the default text completely.
            If UserGetFormattedValue("Term1InvoiceLineID_SiblingDiscountValue", userform) Then Return userform
            ' Plain "{0}" formatting uses no fixed decimals and the current culture's separator,
            ' so 12.5 shows as "12.5" and 10 as "10" under an English culture.
            Return String.Format("{0}", Term1InvoiceLineID_SiblingDiscountValue)
        End Get
    End Property

    ''' <summary> Sibling Discount Value Label   </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue_Label As String
        Get
            '/// If the user language has been modified for the label then return it 11904
            Dim userlabel As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_SiblingDiscountValue", userlabel) Then Return userlabel

            ' Falls back to the column-keyed language string with English default text.
            Return XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
        End Get
    End Property

    ''' <summary>
    ''' Same precedence as the type field: user code first, then the Update-mode rule.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue_Visible As Boolean
        Get
            '/// Specified
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    '/// Hide on special View Mode
                    Select Case ViewMode
                        Case ViewModeEnum.Update

                            ' The Single is compared exactly with zero, so any non-zero figure,
                            ' however small, keeps the field visible in Update mode.
                            If Term1InvoiceLineID_SiblingDiscountValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

#Region " Invoice Line - Bursary 1 - Sibling Discount Amount "

    ''' <summary> Only Used for User Code </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount As Decimal
        Get
            ' Design mode returns a fixed non-zero amount so currency formatting and visibility
            ' have a value to work with.
            If Bootstrapper.IsDesignMode Then Return 1D

            ' This is the discount amount stored on the invoice line, as opposed to the rate or
            ' value figure held in SiblingDiscountValue.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.SiblingDiscount
        End Get
    End Property

    ''' <summary>
    ''' Formatted Sibling Discount (Using the Currency Format)
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount_Formatted As String
        Get
            '/// If the user language has been modified for the formatted value then return it 11904
            Dim userform As String = ""
            If UserGetFormattedValue("Term1InvoiceLineID_SiblingDiscount", userform) Then Return userform

            ' The "c" specifier formats as currency in the current culture, so 12.5 becomes
            ' "$12.50" under en-US and "£12.50" under en-GB.
            Return String.Format("{0:c}", Term1InvoiceLineID_SiblingDiscount)
        End Get
    End Property

    ''' <summary> Invoice Line Sibling Discount Label   </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount_Label As String
        Get
            '/// If the user language has been modified for the label then return it 11904
            Dim userlabel As String = ""
            ' A user label for this property takes precedence over the language table.
            If UserGetLabelDsc("Term1InvoiceLineID_SiblingDiscount", userlabel) Then Return userlabel

            Return XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
        End Get
    End Property

    ''' <summary>
    ''' Shown unless user code hides it, or the view is in Update mode and the amount is zero.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get
            '/// Specified
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    '/// Hide on special View Mode
                    Select Case ViewMode
                        Case ViewModeEnum.Update

                            ' Comparing with 0D hides a zero sibling discount amount in Update
                            ' mode, for example an invoice line with no sibling discount applied.
                            If Term1InvoiceLineID_SiblingDiscount = 0D Then
                                Return False
                            Else
                                Return True
                            End If

                    End Select

                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

#Region " Invoice Line - Bursary 1 - Multi Discount Type "

    ''' <summary> Only Used for User Code </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountType As String
        Get
            ' Design mode returns descriptive placeholder text instead of a real code.
            If Bootstrapper.IsDesignMode Then Return "(MultiDiscountType Value)"

            ' Nothing when no invoice line is linked. The visibility check below treats that as
            ' empty.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.MultiDiscountType
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountType_Label As String
        Get
            '/// If the user language has been modified for the label then return it 11904
            Dim userlabel As String = ""
            ' The user override is keyed by the full property name. The language table is
            ' consulted only when no override exists.
            If UserGetLabelDsc("Term1InvoiceLineID_MultiDiscountType", userlabel) Then Return userlabel

            Return XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
        End Get
    End Property

    ''' <summary>
    ''' User code decides first. Otherwise, Update mode hides the field when no multi discount type
    ''' code is stored.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountType_Visible As Boolean
        Get
            '/// Specified
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_MultiDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    '/// Hide on special View Mode
                    Select Case ViewMode
                        Case ViewModeEnum.Update

                            ' VB string equality makes both Nothing and "" hide the field here.
                            If Term1InvoiceLineID_MultiDiscountType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select

                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

#Region " Invoice Line - Bursary 1 - Multi Discount Value "

    ''' <summary> Multi Discount Value  </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue As Single
        Get
            ' Non-zero design-time figure, matching the sibling discount value.
            If Bootstrapper.IsDesignMode Then Return 1

            ' Reads the stored multi discount figure. Its meaning depends on the multi discount
            ' type code.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.MultiDiscountValue
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue_Formatted As String
        Get
            Dim userform As String = ""
            ' A user override, when present, is returned instead of the default text.
            If UserGetFormattedValue("Term1InvoiceLineID_MultiDiscountValue", userform) Then Return userform
            ' Culture-dependent plain formatting with no fixed decimal places, for example 7.5
            ' shows as "7.5".
            Return String.Format("{0}", Term1InvoiceLineID_MultiDiscountValue)
        End Get
    End Property

    ''' <summary> Multi Discount Value Label   </summary>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue_Label As String
        Get
            '/// If the user language has been modified for the label then return it 11904
            Dim userlabel As String = ""
            ' User-edited label first, then the language string keyed by the column name.
            If UserGetLabelDsc("Term1InvoiceLineID_MultiDiscountValue", userlabel) Then Return userlabel

            Return XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the other figures: user code can force Hide or Show, otherwise Update mode
    ''' hides a zero value.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue_Visible As Boolean
        Get
            '/// Specified
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_MultiDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    '/// Hide on special View Mode
                    Select Case ViewMode
                        Case ViewModeEnum.Update

                            ' A value of exactly zero hides the field in Update mode. In every
                            ' other mode it is shown even when zero.
                            If Term1InvoiceLineID_MultiDiscountValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

#Region " Invoice Line - Bursary 1 - Multi Discount Amount "

    ''' <summary> Only Used for User Code </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount As Decimal
        Get
            ' Design mode returns 1 so the currency text and the Update-mode check have a non-zero
            ' amount.
            If Bootstrapper.IsDesignMode Then Return 1D

            ' The multi discount amount held on the invoice line, kept apart from the figure in
            ' MultiDiscountValue.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.MultiDiscount
        End Get
    End Property

    ''' <summary>
    ''' Formatted Multi Discount (Using the Currency Format)
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount_Formatted As String
        Get
            '/// If the user language has been modified for the formatted value then return it 11904
            Dim userform As String = ""
            If UserGetFormattedValue("Term1InvoiceLineID_MultiDiscount", userform) Then Return userform

            ' Currency formatting in the current culture, for example 3 becomes "$3.00" under
            ' en-US.
            Return String.Format("{0:c}", Term1InvoiceLineID_MultiDiscount)
        End Get
    End Property

    ''' <summary> Multi Discount Label   </summary>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount_Label As String
        Get
            '/// If the user language has been modified for the label then return it 11904
            Dim userlabel As String = ""
            ' The override is tried first, keyed by this property's name.
            If UserGetLabelDsc("Term1InvoiceLineID_MultiDiscount", userlabel) Then Return userlabel

            Return XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
        End Get
    End Property

    ''' <summary>
    ''' Hidden when user code says so, or in Update mode when the amount is zero.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount_Visible As Boolean
        Get
            '/// Specified
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    '/// Hide on special View Mode
                    Select Case ViewMode
                        Case ViewModeEnum.Update

                            ' With no multi discount applied, the amount is 0D and the field is
                            ' hidden in Update mode.
                            If Term1InvoiceLineID_MultiDiscount = 0D Then
                                Return False
                            Else
                                Return True
                            End If

                    End Select

                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

#Region " Invoice Line - Bursary 1 - Discount "

    ''' <summary> Only Used for User Code </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term1InvoiceLineID_Discount As Decimal
        Get
            ' Design mode skips the lookup and returns a sample amount.
            If Bootstrapper.IsDesignMode Then Return 1D

            ' Reads the invoice line's Discount column directly. This property does not add up the
            ' sibling and multi discount amounts itself.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.Discount
        End Get
    End Property

    ''' <summary>
    ''' Formatted Discount (Using the Currency Format)
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Discount_Formatted As String
        Get
            '/// If the user language has been modified for the formatted value then return it 11904
            Dim userform As String = ""
            If UserGetFormattedValue("Term1InvoiceLineID_Discount", userform) Then Return userform

            ' Formatted with the current culture's currency pattern unless a user format exists.
            Return String.Format("{0:c}", Term1InvoiceLineID_Discount)
        End Get
    End Property

    ''' <summary> Discount Label   </summary>
    Public ReadOnly Property Term1InvoiceLineID_Discount_Label As String
        Get
            '/// If the user language has been modified for the label then return it 11904
            Dim userlabel As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_Discount", userlabel) Then Return userlabel

            ' The language key and the fallback text are both simply "Discount".
            Return XperiosLanguage.GetLanguageString("Discount", "Discount")
        End Get
    End Property

    ''' <summary>
    ''' User code first. Otherwise Update mode hides a zero discount and every other mode shows it.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Discount_Visible As Boolean
        Get
            '/// Specified
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    '/// Hide on special View Mode
                    Select Case ViewMode
                        Case ViewModeEnum.Update

                            ' A zero discount is hidden in Update mode, so a line without any
                            ' discount shows no discount row there.
                            If Term1InvoiceLineID_Discount = 0D Then
                                Return False
                            Else
                                Return True
                            End If

                    End Select

                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

#Region " Invoice Line - Hire Delivery Charge "

    ''' <summary> Only Used for User Code </summary>
    <VSEditor("tblDLInvoiceLine", "DeliveryCharge")>
    Public ReadOnly Property Term1InvoiceLineID_DeliveryCharge As Decimal
        Get
            ' Sample amount for the designer, so the delivery charge row is visible and formatted
            ' at design time.
            If Bootstrapper.IsDesignMode Then Return 1D

            ' Delivery charge stored on the linked invoice line.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.DeliveryCharge
        End Get
    End Property

    ''' <summary>
    ''' Formatted Delivery Charge (Using the Currency Format)
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DeliveryCharge_Formatted As String
        Get
            '/// If the user language has been modified for the formatted value then return it 11904
            Dim userform As String = ""
            If UserGetFormattedValue("Term1InvoiceLineID_DeliveryCharge", userform) Then Return userform

            ' Currency text from the current culture, for example 25 becomes "$25.00" under en-US.
            Return String.Format("{0:c}", Term1InvoiceLineID_DeliveryCharge)
        End Get
    End Property

    ''' <summary> Invoice Line Delivery Charg Label</summary>
    Public ReadOnly Property Term1InvoiceLineID_DeliveryCharge_Label As String
        Get
            '/// If the user language has been modified for the label then return it
            Dim userlabel As String = ""
            ' A user label wins. Otherwise the language table is used with "Delivery Charge" as
            ' the default text.
            If UserGetLabelDsc("Term1InvoiceLineID_DeliveryCharge", userlabel) Then Return userlabel

            Return XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
        End Get
    End Property

    ''' <summary>
    ''' Follows the same precedence as the discount fields: user code, then the Update-mode zero
    ''' rule.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DeliveryCharge_Visible As Boolean
        Get
            '/// Specified
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    '/// Hide on special View Mode
                    Select Case ViewMode
                        Case ViewModeEnum.Update

                            ' A hire with no delivery charge, 0D, hides this row in Update mode
                            ' but still shows it in other modes.
                            If Term1InvoiceLineID_DeliveryCharge = 0D Then
                                Return False
                            Else
                                Return True
                            End If

                    End Select

                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

#Region " Invoice Line - Hire Unit Charge "

    ''' <summary> Only Used for User Code </summary>
    <VSEditor("tblDLInvoiceLine", "UnitCharge")>
    Public ReadOnly Property Term1InvoiceLineID_UnitCharge As Decimal
        Get
            ' Design mode returns 1 without reading the lookup.
            If Bootstrapper.IsDesignMode Then Return 1D

            ' Unit charge read straight from the linked invoice line for use by user code.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.UnitCharge
        End Get
    End Property

#End Region

#End Region

End Class
