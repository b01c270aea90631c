' Exposes the fields of the term-one invoice line record, read through
' Term1InvoiceLineID_DLInvoiceLineLK, as a family of read-only view properties. Each field gets a
' value getter plus some of a formatted-text, a label and a visibility property, and those
' companions read the value getter rather than the lookup, so design-mode samples and nulls flow
' through them the same way. Label and formatted text first let user code supply the text through
' UserGetLabelDsc and UserGetFormattedValue, falling back to language strings or built-in
' formatting only when those return False. Visibility asks UserCodeCheckVisibility for a verdict
' keyed by the property name, and a soft verdict lets ViewMode and the value decide. Nothing here
' writes to the lookup.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel

#Region " Fields "

#Region " Term1_InvoiceLineID (DL.InvoiceLine) "

#Region " Discount "
    ''' <summary>
    ''' Caption for the DiscountDsc field. It is keyed by NameOf(Term1InvoiceLineID_DiscountDsc), so
    ''' renaming that property silently changes the key that user code must match.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DiscountDsc_Label As String
        Get
            ' Starts empty and is passed ByRef, so UserGetLabelDsc can fill it in place; its
            ' return value, not the text, decides whether the override is used.
            Dim ret = ""

            ' A True result means user code supplied the caption and it is returned as is, even if
            ' it is empty.
            If Not UserGetLabelDsc(NameOf(Term1InvoiceLineID_DiscountDsc), ret) Then
                ' Fallback: the language lookup by key "DiscountDsc", with "Discount" as the
                ' default text.
                ret = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the DiscountDsc field is shown. Every _Visible property below follows this
    ''' ladder unless its own comment says otherwise.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DiscountDsc_Visible As Boolean
        Get

            ' The verdict from user code is keyed by the property name, so the string passed must
            ' match what that code checks for.
            Select Case UserCodeCheckVisibility(NameOf(Term1InvoiceLineID_DiscountDsc))
                ' Hard verdicts win outright, whatever the mode or value.
                Case TortenixCoreEnums.CheckVisibilityEnum.HardNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.HardYes
                    Return True
                ' A soft verdict hides the field only when the view is read-only and there is
                ' nothing to show; in Add or Edit the field stays visible so the user can fill it
                ' in.
                Case TortenixCoreEnums.CheckVisibilityEnum.SoftCheck
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In VB a Nothing string compares equal to "", so this also hides the
                        ' field when the lookup is absent and the value came back as Nothing.
                        If Me.Term1InvoiceLineID_DiscountDsc = "" Then
                            Return False
                        End If
                    End If

                    Return True

                ' Any verdict outside the three handled ones hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " SiblingDiscountType "
    ''' <summary>
    ''' Single-character type code from the invoice line, copied from the lookup. The
    ''' null-conditional access yields Nothing for this String when the lookup itself is Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType As String
        Get
            ' No lookup exists in the designer, so a sample code is returned; "P" is one the
            ' formatted property recognises, so previews read "Percentage".
            If Bootstrapper.IsDesignMode Then Return "P" 'Default
            Return Term1InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountType
        End Get
    End Property

    ''' <summary>
    ''' Turns the raw type code into display text, unless user code supplies its own.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Formatted As String
        Get
            Dim ret = ""

            ' User formatting short-circuits everything below, including the null check.
            If UserGetFormattedValue(NameOf(Term1InvoiceLineID_SiblingDiscountType), ret) Then Return ret

            ' Nothing, from a missing lookup, gives empty text rather than passing on to the code
            ' match.
            If Term1InvoiceLineID_SiblingDiscountType Is Nothing Then
                Return ""
            Else
                ' Example: "V" gives "Value". The match is by whole string, so any code other than
                ' "P" or "V", including "" or a longer text, falls to the empty result.
                Select Case Term1InvoiceLineID_SiblingDiscountType
                    Case "P"
                        Return "Percentage"
                    Case "V"
                        Return "Value"
                    Case Else
                        Return ""
                End Select
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the sibling discount type, with "Sibling Discount Type" as the language fallback
    ''' text.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Label As String
        Get
            Dim ret = ""

            If Not UserGetLabelDsc(NameOf(Term1InvoiceLineID_SiblingDiscountType), ret) Then
                ret = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Soft check hides the type in View mode when the code is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(Term1InvoiceLineID_SiblingDiscountType))
                Case TortenixCoreEnums.CheckVisibilityEnum.HardNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.HardYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SoftCheck
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.Term1InvoiceLineID_SiblingDiscountType = "" Then
                            Return False
                        End If
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Controls the "Percentage" choice of the type field on its own, separately from the field as
    ''' a whole.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Percentage_Visible As Boolean
        Get
            ' Keyed by a literal rather than NameOf, because no property of this name exists to
            ' take NameOf of; the literal must match what user code checks.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscountType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.HardNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.HardYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SoftCheck
                    ' Unlike the field-level checks, a soft verdict always shows the choice: there
                    ' is no value or mode test for a single option.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the Percentage option, for the "Value" choice.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Value_Visible As Boolean
        Get
            ' Literal key again; it must stay in step with the "V" code's display name used by
            ' user code.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscountType_Value")
                Case TortenixCoreEnums.CheckVisibilityEnum.HardNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.HardYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SoftCheck
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " SiblingDiscountValue "
    ''' <summary>
    ''' Numeric sibling discount amount or rate, held as Single rather than Decimal, so it is not
    ''' currency-formatted like the amounts further down.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue As Single
        Get
            ' Design-time sample of 1.0 so a bound control shows a non-zero number.
            If Bootstrapper.IsDesignMode Then Return 1.0
            Return Term1InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountValue
        End Get
    End Property

    ''' <summary>
    ''' Display text of the sibling discount value, using the current culture's number format unless
    ''' user code overrides it.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue_Formatted As String
        Get
            Dim ret = ""

            ' A True from user code returns its text, skipping default formatting.
            If UserGetFormattedValue(NameOf(Term1InvoiceLineID_SiblingDiscountValue), ret) Then Return ret

            ' Plain interpolation of the Single, for example 12.5 shows as "12.5" under an English
            ' culture.
            Return $"{Term1InvoiceLineID_SiblingDiscountValue}"

        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue_Label As String
        Get
            Dim ret = ""

            If Not UserGetLabelDsc(NameOf(Term1InvoiceLineID_SiblingDiscountValue), ret) Then
                ret = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Soft check hides the value in View mode when it is zero.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(Term1InvoiceLineID_SiblingDiscountValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.HardNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.HardYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SoftCheck
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Exact comparison with zero: a stored 0 hides the field, while a small
                        ' value such as 0.01 still shows.
                        If Me.Term1InvoiceLineID_SiblingDiscountValue = 0.0 Then
                            Return False
                        End If
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " SiblingDiscount "
    ''' <summary>
    ''' Sibling discount amount as a Decimal, taken from the lookup.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount As Decimal
        Get
            ' Design-time sample amount of 1 so currency formatting is visible in the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Term1InvoiceLineID_DLInvoiceLineLK?.SiblingDiscount
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the sibling discount amount.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount_Formatted As String
        Get
            Dim ret = ""

            If UserGetFormattedValue(NameOf(Term1InvoiceLineID_SiblingDiscount), ret) Then Return ret

            ' The "c" specifier uses the current culture's currency symbol and decimals, for
            ' example 1 shows as "£1.00" under en-GB.
            Return $"{Term1InvoiceLineID_SiblingDiscount:c}"
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim ret = ""

            If Not UserGetLabelDsc(NameOf(Term1InvoiceLineID_SiblingDiscount), ret) Then
                ret = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Soft check hides the amount in View mode when it equals zero.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(Term1InvoiceLineID_SiblingDiscount))
                Case TortenixCoreEnums.CheckVisibilityEnum.HardNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.HardYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SoftCheck
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Decimal compare: 0 and 0.00 are equal, so either stored form hides the
                        ' field.
                        If Me.Term1InvoiceLineID_SiblingDiscount = 0 Then
                            Return False
                        End If
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region " MultiDiscountType "
    ''' <summary>
    ''' Single-character multi discount type code taken from the lookup; Nothing when the lookup is
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountType As String
        Get
            ' Design mode shows a descriptive placeholder text instead of a real code.
            If Bootstrapper.IsDesignMode Then Return "(MultiDiscountType Value)"
            ' Unlike SiblingDiscountType, this code is shown raw: the type mapping to "Percentage"
            ' or "Value" applies only to the sibling code.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.MultiDiscountType
        End Get
    End Property

    ''' <summary>
    ''' Caption for the multi discount type, with "Multi Discount Type" as the fallback text.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountType_Label As String
        Get
            Dim ret = ""

            If Not UserGetLabelDsc(NameOf(Term1InvoiceLineID_MultiDiscountType), ret) Then
                ret = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Soft check hides the multi discount type in View mode when empty.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(Term1InvoiceLineID_MultiDiscountType))
                Case TortenixCoreEnums.CheckVisibilityEnum.HardNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.HardYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SoftCheck
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Nothing code from a missing lookup also compares equal to "" here.
                        If Me.Term1InvoiceLineID_MultiDiscountType = "" Then
                            Return False
                        End If
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " MultiDiscountValue "
    ''' <summary>
    ''' Multi discount rate or value as a Single, mirroring SiblingDiscountValue.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1.0
            Return Term1InvoiceLineID_DLInvoiceLineLK?.MultiDiscountValue
        End Get
    End Property

    ''' <summary>
    ''' Display text for the multi discount value, plain number format unless overridden.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue_Formatted As String
        Get
            Dim ret = ""

            If UserGetFormattedValue(NameOf(Term1InvoiceLineID_MultiDiscountValue), ret) Then Return ret

            ' No currency specifier: a value of 10 shows as "10", not as money.
            Return $"{Term1InvoiceLineID_MultiDiscountValue}"

        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue_Label As String
        Get
            Dim ret = ""

            If Not UserGetLabelDsc(NameOf(Term1InvoiceLineID_MultiDiscountValue), ret) Then
                ret = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Soft check hides the multi discount value in View mode when it is exactly zero.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(Term1InvoiceLineID_MultiDiscountValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.HardNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.HardYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SoftCheck
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.Term1InvoiceLineID_MultiDiscountValue = 0.0 Then
                            Return False
                        End If
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " MultiDiscount "
    ''' <summary>
    ''' Multi discount amount as a Decimal from the lookup; design mode shows 1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Term1InvoiceLineID_DLInvoiceLineLK?.MultiDiscount
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the multi discount amount.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount_Formatted As String
        Get
            Dim ret = ""

            If UserGetFormattedValue(NameOf(Term1InvoiceLineID_MultiDiscount), ret) Then Return ret

            ' Culture-dependent currency format; a negative amount follows the culture's negative
            ' currency pattern.
            Return $"{Term1InvoiceLineID_MultiDiscount:c}"
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim ret = ""

            If Not UserGetLabelDsc(NameOf(Term1InvoiceLineID_MultiDiscount), ret) Then
                ret = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Soft check hides the multi discount amount in View mode when zero.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(Term1InvoiceLineID_MultiDiscount))
                Case TortenixCoreEnums.CheckVisibilityEnum.HardNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.HardYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SoftCheck
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.Term1InvoiceLineID_MultiDiscount = 0 Then
                            Return False
                        End If
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " Discount "
    ''' <summary>
    ''' Overall discount amount for the line, as a Decimal from the lookup.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term1InvoiceLineID_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Term1InvoiceLineID_DLInvoiceLineLK?.Discount
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the line discount, unless user code supplies its own.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Discount_Formatted As String
        Get
            Dim ret = ""

            If UserGetFormattedValue(NameOf(Term1InvoiceLineID_Discount), ret) Then Return ret

            Return $"{Term1InvoiceLineID_Discount:c}"
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Discount_Label As String
        Get
            Dim ret = ""

            If Not UserGetLabelDsc(NameOf(Term1InvoiceLineID_Discount), ret) Then
                ret = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Soft check hides the discount in View mode when it is zero; Add and Edit always show it.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Discount_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(Term1InvoiceLineID_Discount))
                Case TortenixCoreEnums.CheckVisibilityEnum.HardNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.HardYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SoftCheck
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.Term1InvoiceLineID_Discount = 0 Then
                            Return False
                        End If
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " GoodsValue "
    ''' <summary>
    ''' Goods value of the line as a Decimal from the lookup; design mode shows 1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term1InvoiceLineID_GoodsValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Term1InvoiceLineID_DLInvoiceLineLK?.GoodsValue
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the goods value, formatted the same way as the discount amounts.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_GoodsValue_Formatted As String
        Get
            Dim ret = ""

            If UserGetFormattedValue(NameOf(Term1InvoiceLineID_GoodsValue), ret) Then Return ret

            Return $"{Term1InvoiceLineID_GoodsValue:c}"
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_GoodsValue_Label As String
        Get
            Dim ret = ""

            If Not UserGetLabelDsc(NameOf(Term1InvoiceLineID_GoodsValue), ret) Then
                ret = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Soft check hides the goods value in View mode when it is zero.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_GoodsValue_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(Term1InvoiceLineID_GoodsValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.HardNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.HardYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SoftCheck
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.Term1InvoiceLineID_GoodsValue = 0 Then
                            Return False
                        End If
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " VATValue "
    ''' <summary>
    ''' VAT amount for the line as a Decimal from the lookup.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term1InvoiceLineID_VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Term1InvoiceLineID_DLInvoiceLineLK?.VATValue
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the VAT amount.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_VATValue_Formatted As String
        Get
            Dim ret = ""

            If UserGetFormattedValue(NameOf(Term1InvoiceLineID_VATValue), ret) Then Return ret

            Return $"{Term1InvoiceLineID_VATValue:c}"
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_VATValue_Label As String
        Get
            Dim ret = ""

            If Not UserGetLabelDsc(NameOf(Term1InvoiceLineID_VATValue), ret) Then
                ' Fallback label text is used only when user code declines to supply one.
                ret = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Soft check hides the VAT amount in View mode when it is zero.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_VATValue_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(Term1InvoiceLineID_VATValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.HardNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.HardYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SoftCheck
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.Term1InvoiceLineID_VATValue = 0 Then
                            Return False
                        End If
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " Narrative "
    ''' <summary>
    ''' Free-text narrative of up to 255 characters, as the attribute states; Nothing when the
    ''' lookup is Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=255)>
    Public ReadOnly Property Term1InvoiceLineID_Narrative As String
        Get
            ' Design-time placeholder so a bound text box shows content.
            If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"
            Return Term1InvoiceLineID_DLInvoiceLineLK?.Narrative
        End Get
    End Property

    ''' <summary>
    ''' Caption for the narrative, falling back to the language entry "Narrative".
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Narrative_Label As String
        Get
            Dim ret = ""

            If Not UserGetLabelDsc(NameOf(Term1InvoiceLineID_Narrative), ret) Then
                ret = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Soft check hides the narrative in View mode when it is empty.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Narrative_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(Term1InvoiceLineID_Narrative))
                Case TortenixCoreEnums.CheckVisibilityEnum.HardNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.HardYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SoftCheck
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Catches both an empty narrative and a Nothing one, since VB treats them
                        ' as equal here.
                        If Me.Term1InvoiceLineID_Narrative = "" Then
                            Return False
                        End If
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " LedgerCode "
    ''' <summary>
    ''' Ledger code as a Guid taken from the lookup.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term1InvoiceLineID_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Term1InvoiceLineID_DLInvoiceLineLK?.LedgerCode
        End Get
    End Property

    ''' <summary>
    ''' Caption for the ledger code, with "Ledger Code" as the fallback text.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_LedgerCode_Label As String
        Get
            Dim ret = ""

            If Not UserGetLabelDsc(NameOf(Term1InvoiceLineID_LedgerCode), ret) Then
                ret = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Unlike the value fields, a soft verdict never hides the ledger code, even when it is empty.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_LedgerCode_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(Term1InvoiceLineID_LedgerCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.HardNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.HardYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SoftCheck
                    ' Each path through this inner Select, and the line after it, ends in True, so
                    ' the view mode does not change the outcome.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Add
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                    End Select

                    ' Reached for Add and for any mode not listed above, and still returns True.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " ServiceType "
    ''' <summary>
    ''' Service type as a Guid taken from the lookup; design mode returns a fixed Guid.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term1InvoiceLineID_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Term1InvoiceLineID_DLInvoiceLineLK?.ServiceType
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_ServiceType_Label As String
        Get
            Dim ret = ""

            If Not UserGetLabelDsc(NameOf(Term1InvoiceLineID_ServiceType), ret) Then
                ret = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Same ladder as the ledger code: a soft verdict shows the field in every view mode, without
    ''' looking at its value.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_ServiceType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(Term1InvoiceLineID_ServiceType))
                Case TortenixCoreEnums.CheckVisibilityEnum.HardNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.HardYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SoftCheck
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Add
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                    End Select

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " SourceType "
    ''' <summary>
    ''' Numeric code for where the invoice line came from, as a Byte; the formatted property maps it
    ''' to text.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term1InvoiceLineID_SourceType As Byte
        Get
            ' Design-time sample of 0, which the formatter shows as "Manual".
            If Bootstrapper.IsDesignMode Then Return 0 'Default
            Return Term1InvoiceLineID_DLInvoiceLineLK?.SourceType
        End Get
    End Property

    ''' <summary>
    ''' Maps the source code to a display name, unless user code supplies its own text.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_Formatted As String
        Get
            Dim ret = ""

            If UserGetFormattedValue(NameOf(Term1InvoiceLineID_SourceType), ret) Then Return ret

            ' The cases are written out of numeric order, but Select Case matches by value, so
            ' order does not matter. Example: 16 gives "Group Membership Extra".
            Select Case Term1InvoiceLineID_SourceType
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
                ' Any unlisted code, for example 7, 10 or 14, gives empty text rather than an
                ' error.
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Caption for the source type, with "Source Type" as the fallback text.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_Label As String
        Get
            Dim ret = ""

            If Not UserGetLabelDsc(NameOf(Term1InvoiceLineID_SourceType), ret) Then
                ret = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' A soft verdict shows the source type in every mode, even in View mode when the code is 0.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(Term1InvoiceLineID_SourceType))
                Case TortenixCoreEnums.CheckVisibilityEnum.HardNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.HardYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SoftCheck
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Add
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                    End Select

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Controls the "Manual" option of the source type on its own; none of the other source codes
    ''' gets a property like this.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_Manual_Visible As Boolean
        Get
            ' Literal key that must match what user code checks for this option.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_Manual")
                Case TortenixCoreEnums.CheckVisibilityEnum.HardNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.HardYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SoftCheck
                    ' A soft verdict always shows the Manual option, with no check of mode or
                    ' value.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#End Region

#End Region

End Class
