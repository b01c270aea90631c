' Exposes fields of a linked DLInvoiceLine record to a form as read-only display properties on the
' partial HireViewModel. Each field gets up to four members: a raw value, a formatted string, a
' label and a visibility flag. Raw values come through Term5InvoiceLineID_DLInvoiceLineLK with
' null-conditional access, so a missing linked record gives Nothing for Guid and string fields and
' zero for amounts, while design mode returns fixed placeholders instead. The formatted, label and
' visibility getters first ask a user hook (UserGetFormattedValue, UserGetLabelDsc,
' UserCodeCheckVisibility) and use their own default only when the hook returns False or gives no
' verdict. No member here stores state, so every getter recomputes from the linked record and
' ViewMode each time it is read.
Option Strict On
Option Explicit On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Core.TortenixCoreBasic
Imports Tortenix.Xperios.Models

Partial Public Class HireViewModel


#Region "Invoicing fields..."

    ''' <summary>
    ''' Returns the Cost amount as display text; when the formatting hook returns True, the string
    ''' it was handed is returned exactly as the hook left it, and otherwise the amount is formatted
    ''' as currency.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Cost_Formatted As String
        Get
            ' Starts empty, so a hook that returns True without writing anything yields an empty
            ' string rather than the currency text.
            Dim formatorvalue As String = ""
            ' Each hook receives only the field's key string to tell the fields apart, so the key
            ' must be kept in step with the property name if either is renamed.
            If Not UserGetFormattedValue("Term5InvoiceLineID_Cost", formatorvalue) Then
                ' "{0:c}" uses the current culture's currency symbol, decimal places and negative
                ' pattern; for example 12.5 under en-US becomes "$12.50".
                formatorvalue = String.Format("{0:c}", Term5InvoiceLineID_Cost)
            End If
            Return formatorvalue
        End Get
    End Property
    ''' <summary>
    ''' Caption for Cost: a True result from UserGetLabelDsc wins, even with an empty caption, and
    ''' otherwise the language lookup is called with a key and a readable caption.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Cost_Label As String
        Get
            Dim labeldsc As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_Cost", labeldsc) Then
                labeldsc = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return labeldsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided in three tiers: an explicit Hide or Show from the hook wins outright;
    ''' any other hook result falls through to the mode rule; outside Edit and Filter the field
    ''' shows only for a non-zero amount.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Cost")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case Else
                    ' Edit and Filter modes show the field even when it is empty, so a zero amount
                    ' never removes it from those forms.
                    If ViewMode = FormViewModeEnum.Edit OrElse ViewMode = FormViewModeEnum.Filter Then
                        Return True
                    Else
                        ' Only an exact zero hides the field. For example, with no hook verdict in
                        ' a read-only mode, 0 gives False, while 0.01 and -5 both give True.
                        If Term5InvoiceLineID_Cost = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The VSEditor attribute carries the table name tblDLInvoiceLine and the column name for this
    ''' property. The value is Nothing when there is no linked record or when the column itself
    ''' holds no Guid.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property Term5InvoiceLineID_Subsidy As Guid?
        Get
            ' Design mode returns a parsed constant instead of reading the lookup, so HasValue is
            ' True and the visibility getter below treats the field as filled.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The ?. operator stops at a missing lookup and yields Nothing instead of throwing,
            ' which is why the property type is Guid?.
            Return Term5InvoiceLineID_DLInvoiceLineLK?.Subsidy
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Subsidy_Label As String
        Get
            Dim labeldsc As String = ""
            ' The hook key matches the property's base name; the label getters for every field
            ' follow this same hook-then-language pattern.
            If Not UserGetLabelDsc("Term5InvoiceLineID_Subsidy", labeldsc) Then
                labeldsc = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return labeldsc
        End Get
    End Property
    ''' <summary>
    ''' For Guid fields the value test below is HasValue rather than a zero check, so only a missing
    ''' Guid hides the field outside Edit and Filter.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Subsidy")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case Else
                    If ViewMode = FormViewModeEnum.Edit OrElse ViewMode = FormViewModeEnum.Filter Then
                        Return True
                    Else
                        ' HasValue is False both when no invoice line is linked and when its
                        ' column is null; the two cases look the same here.
                        If Term5InvoiceLineID_Subsidy.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Returns a plain Decimal rather than a nullable one.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property Term5InvoiceLineID_SubsidyAmt As Decimal
        Get
            ' Design mode returns 1 so the amount is non-zero, shows under the default rule, and
            ' formats as, for example, "$1.00" under en-US.
            If IsDesignMode Then Return 1
            ' If() turns both a missing record and a null column into Decimal.Zero, so callers
            ' cannot tell "no invoice line" apart from "zero subsidy".
            Return If(Term5InvoiceLineID_DLInvoiceLineLK?.SubsidyAmt, Decimal.Zero)
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SubsidyAmt_Formatted As String
        Get
            Dim formatorvalue As String = ""
            If Not UserGetFormattedValue("Term5InvoiceLineID_SubsidyAmt", formatorvalue) Then
                ' With no linked record this still produces zero in currency form, for example
                ' "$0.00", even though the visibility getter hides the field in read-only modes.
                formatorvalue = String.Format("{0:c}", Term5InvoiceLineID_SubsidyAmt)
            End If
            Return formatorvalue
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SubsidyAmt_Label As String
        Get
            Dim labeldsc As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_SubsidyAmt", labeldsc) Then
                labeldsc = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return labeldsc
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SubsidyAmt_Visible As Boolean
        Get
            ' Any hook result other than Hide or Show, including a default value, is handled by
            ' the Case Else branch.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SubsidyAmt")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case Else
                    If ViewMode = FormViewModeEnum.Edit OrElse ViewMode = FormViewModeEnum.Filter Then
                        Return True
                    Else
                        ' A negative subsidy amount is not zero and therefore stays visible.
                        If Term5InvoiceLineID_SubsidyAmt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Same Guid pattern as Subsidy: Nothing when the link or the column is empty.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property Term5InvoiceLineID_SubsidyTransLineID As Guid?
        Get
            ' The placeholder keeps HasValue True in design mode, the same as the other Guid
            ' fields.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Term5InvoiceLineID_DLInvoiceLineLK?.SubsidyTransLineID
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SubsidyTransLineID_Label As String
        Get
            Dim labeldsc As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_SubsidyTransLineID", labeldsc) Then
                labeldsc = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            End If
            Return labeldsc
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SubsidyTransLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SubsidyTransLineID")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case Else
                    If ViewMode = FormViewModeEnum.Edit OrElse ViewMode = FormViewModeEnum.Filter Then
                        Return True
                    Else
                        ' A missing transaction-line reference hides this field in read-only
                        ' modes, independently of whether SubsidyAmt is zero.
                        If Term5InvoiceLineID_SubsidyTransLineID.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Bursary1 and Bursary1Amt are judged separately for visibility, so a bursary reference can
    ''' show while its zero amount is hidden, or the reverse.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property Term5InvoiceLineID_Bursary1 As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Reads the same linked record as every other field here, so all these properties
            ' change together when the lookup changes.
            Return Term5InvoiceLineID_DLInvoiceLineLK?.Bursary1
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Bursary1_Label As String
        Get
            Dim labeldsc As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_Bursary1", labeldsc) Then
                labeldsc = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return labeldsc
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Bursary1")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case Else
                    If ViewMode = FormViewModeEnum.Edit OrElse ViewMode = FormViewModeEnum.Filter Then
                        Return True
                    Else
                        ' Hidden outside Edit and Filter only when no Guid is present.
                        If Term5InvoiceLineID_Bursary1.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Second bursary reference; it follows the same nullable-Guid rules as Bursary1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public ReadOnly Property Term5InvoiceLineID_Bursary2 As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Term5InvoiceLineID_DLInvoiceLineLK?.Bursary2
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Bursary2_Label As String
        Get
            Dim labeldsc As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_Bursary2", labeldsc) Then
                labeldsc = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return labeldsc
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Bursary2")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case Else
                    If ViewMode = FormViewModeEnum.Edit OrElse ViewMode = FormViewModeEnum.Filter Then
                        Return True
                    Else
                        ' HasValue is judged only on Bursary2 itself, so a missing Bursary2
                        ' reference hides this field even when Bursary2Amt is non-zero.
                        If Term5InvoiceLineID_Bursary2.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Amount paired with Bursary1. It is zero when there is no linked line or the column is null.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property Term5InvoiceLineID_Bursary1Amt As Decimal
        Get
            If IsDesignMode Then Return 1
            Return If(Term5InvoiceLineID_DLInvoiceLineLK?.Bursary1Amt, Decimal.Zero)
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Bursary1Amt_Formatted As String
        Get
            Dim formatorvalue As String = ""
            If Not UserGetFormattedValue("Term5InvoiceLineID_Bursary1Amt", formatorvalue) Then
                ' Formatting uses the current culture at the moment of the call, so the same
                ' amount can render differently for users with different culture settings.
                formatorvalue = String.Format("{0:c}", Term5InvoiceLineID_Bursary1Amt)
            End If
            Return formatorvalue
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Bursary1Amt_Label As String
        Get
            Dim labeldsc As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_Bursary1Amt", labeldsc) Then
                labeldsc = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return labeldsc
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Bursary1Amt")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case Else
                    If ViewMode = FormViewModeEnum.Edit OrElse ViewMode = FormViewModeEnum.Filter Then
                        Return True
                    Else
                        ' Exact zero hides; any other amount, positive or negative, shows.
                        If Term5InvoiceLineID_Bursary1Amt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Amount paired with Bursary2; its null handling is the same as Bursary1Amt.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property Term5InvoiceLineID_Bursary2Amt As Decimal
        Get
            If IsDesignMode Then Return 1
            Return If(Term5InvoiceLineID_DLInvoiceLineLK?.Bursary2Amt, Decimal.Zero)
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Bursary2Amt_Formatted As String
        Get
            Dim formatorvalue As String = ""
            If Not UserGetFormattedValue("Term5InvoiceLineID_Bursary2Amt", formatorvalue) Then
                ' Example: 250 under en-GB becomes "£250.00"; under en-US it becomes "$250.00".
                formatorvalue = String.Format("{0:c}", Term5InvoiceLineID_Bursary2Amt)
            End If
            Return formatorvalue
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Bursary2Amt_Label As String
        Get
            Dim labeldsc As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_Bursary2Amt", labeldsc) Then
                labeldsc = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return labeldsc
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Bursary2Amt")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case Else
                    If ViewMode = FormViewModeEnum.Edit OrElse ViewMode = FormViewModeEnum.Filter Then
                        Return True
                    Else
                        ' The amount is hidden only when it is exactly zero.
                        If Term5InvoiceLineID_Bursary2Amt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Remission reference: Nothing when the link or the column is empty, and the design-mode
    ''' placeholder otherwise.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property Term5InvoiceLineID_Remission As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Term5InvoiceLineID_DLInvoiceLineLK?.Remission
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Remission_Label As String
        Get
            Dim labeldsc As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_Remission", labeldsc) Then
                labeldsc = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return labeldsc
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Remission")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case Else
                    If ViewMode = FormViewModeEnum.Edit OrElse ViewMode = FormViewModeEnum.Filter Then
                        Return True
                    Else
                        ' A null Remission reference hides this field even if RemissionAmt is
                        ' non-zero, because each getter checks only its own value.
                        If Term5InvoiceLineID_Remission.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Remission amount; a missing linked record or a null column is reported as zero.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property Term5InvoiceLineID_RemissionAmt As Decimal
        Get
            If IsDesignMode Then Return 1
            Return If(Term5InvoiceLineID_DLInvoiceLineLK?.RemissionAmt, Decimal.Zero)
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_RemissionAmt_Formatted As String
        Get
            Dim formatorvalue As String = ""
            If Not UserGetFormattedValue("Term5InvoiceLineID_RemissionAmt", formatorvalue) Then
                ' Falls back to currency text only when UserGetFormattedValue declines by
                ' returning False.
                formatorvalue = String.Format("{0:c}", Term5InvoiceLineID_RemissionAmt)
            End If
            Return formatorvalue
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_RemissionAmt_Label As String
        Get
            Dim labeldsc As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_RemissionAmt", labeldsc) Then
                labeldsc = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return labeldsc
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_RemissionAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_RemissionAmt")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case Else
                    If ViewMode = FormViewModeEnum.Edit OrElse ViewMode = FormViewModeEnum.Filter Then
                        Return True
                    Else
                        ' A zero remission in a read-only view hides the field; a remission of 0.5
                        ' shows as, for example, "$0.50" under en-US.
                        If Term5InvoiceLineID_RemissionAmt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Discount code reference from the linked line; it is nullable, the same as the other Guid
    ''' fields.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeID As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Term5InvoiceLineID_DLInvoiceLineLK?.DiscountCodeID
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeID_Label As String
        Get
            Dim labeldsc As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_DiscountCodeID", labeldsc) Then
                labeldsc = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return labeldsc
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_DiscountCodeID")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case Else
                    If ViewMode = FormViewModeEnum.Edit OrElse ViewMode = FormViewModeEnum.Filter Then
                        Return True
                    Else
                        ' Hidden in read-only modes only when no code Guid is present.
                        If Term5InvoiceLineID_DiscountCodeID.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Discount code amount; a missing linked record or a null column gives zero.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeAmt As Decimal
        Get
            If IsDesignMode Then Return 1
            Return If(Term5InvoiceLineID_DLInvoiceLineLK?.DiscountCodeAmt, Decimal.Zero)
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeAmt_Formatted As String
        Get
            Dim formatorvalue As String = ""
            If Not UserGetFormattedValue("Term5InvoiceLineID_DiscountCodeAmt", formatorvalue) Then
                ' Uses the same currency format as the other amounts, so a discount is shown as
                ' money, not as a percentage.
                formatorvalue = String.Format("{0:c}", Term5InvoiceLineID_DiscountCodeAmt)
            End If
            Return formatorvalue
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim labeldsc As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_DiscountCodeAmt", labeldsc) Then
                labeldsc = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return labeldsc
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_DiscountCodeAmt")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case Else
                    If ViewMode = FormViewModeEnum.Edit OrElse ViewMode = FormViewModeEnum.Filter Then
                        Return True
                    Else
                        ' An exact zero discount amount hides the field in read-only modes.
                        If Term5InvoiceLineID_DiscountCodeAmt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Text field; the attribute also carries MaxLength 255. The value is Nothing when no invoice
    ''' line is linked.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term5InvoiceLineID_DiscountDsc As String
        Get
            ' Design mode returns a visible placeholder string, so the field has text to show in a
            ' designer.
            If IsDesignMode Then Return "(DiscountDsc Value)"
            Return Term5InvoiceLineID_DLInvoiceLineLK?.DiscountDsc
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_DiscountDsc_Label As String
        Get
            Dim labeldsc As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_DiscountDsc", labeldsc) Then
                ' The fallback caption "Discount" differs from the key DiscountDsc, so the visible
                ' text and the lookup key do not match word for word.
                labeldsc = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return labeldsc
        End Get
    End Property
    ''' <summary>
    ''' No _Formatted member exists for this field in this code, so the raw text is what gets
    ''' displayed.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_DiscountDsc")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case Else
                    If ViewMode = FormViewModeEnum.Edit OrElse ViewMode = FormViewModeEnum.Filter Then
                        Return True
                    Else
                        ' In Visual Basic, = treats Nothing as equal to "", so a missing
                        ' description hides exactly like an empty one, while whitespace-only text
                        ' is not equal to "" and still shows.
                        If Term5InvoiceLineID_DiscountDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A one-character code, as MaxLength:=1 indicates; the formatter below recognises only "P" and
    ''' "V".
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountType As String
        Get
            ' Design mode returns "P", so the formatted preview shows the Percentage caption.
            If IsDesignMode Then Return "P"
            Return Term5InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountType
        End Get
    End Property
    ''' <summary>
    ''' Turns the stored code into a translated word rather than showing the raw letter.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountType_Formatted As String
        Get
            Dim formatorvalue As String = ""
            If Not UserGetFormattedValue("Term5InvoiceLineID_SiblingDiscountType", formatorvalue) Then
                ' Nothing returns "" straight away, before the Select Case is reached.
                If Term5InvoiceLineID_SiblingDiscountType Is Nothing Then
                    formatorvalue = ""
                    Return formatorvalue
                End If
                ' Maps "P" to the DiscountType_Percentage text and "V" to the DiscountType_Value
                ' text; any other code, for example "X", becomes "".
                Select Case Term5InvoiceLineID_SiblingDiscountType
                    Case "P" : formatorvalue = XperiosLanguage.GetLanguageString("DiscountType_Percentage", "Percentage")
                    Case "V" : formatorvalue = XperiosLanguage.GetLanguageString("DiscountType_Value", "Value")
                    Case Else
                        formatorvalue = ""
                End Select

            End If
            Return formatorvalue
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountType_Label As String
        Get
            Dim labeldsc As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_SiblingDiscountType", labeldsc) Then
                labeldsc = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return labeldsc
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SiblingDiscountType")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case Else
                    If ViewMode = FormViewModeEnum.Edit OrElse ViewMode = FormViewModeEnum.Filter Then
                        Return True
                    Else
                        ' With the Visual Basic string rule, Nothing counts as "", so a line with
                        ' no sibling discount type hides this field in read-only modes.
                        If Term5InvoiceLineID_SiblingDiscountType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Named for the "P" option. This getter has no mode or value rule: it is True unless the hook
    ''' returns Hide.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountType_Percentage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SiblingDiscountType_Percentage")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case Else
                    ' Any hook result other than Hide or Show leaves it visible in every ViewMode,
                    ' including read-only modes.
                    Return True
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Named for the "V" option, and uses the same rule: it is shown unless the hook returns Hide.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SiblingDiscountType_Value")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case Else
                    Return True
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Stored as Single rather than Decimal, unlike the currency amounts above.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountValue As Single
        Get
            ' Design mode returns 1, so the field is non-zero and visible in a preview.
            If IsDesignMode Then Return 1
            ' If() turns a missing record or a null column into 0.
            Return If(Term5InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountValue, 0)
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountValue_Formatted As String
        Get
            Dim formatorvalue As String = ""
            If Not UserGetFormattedValue("Term5InvoiceLineID_SiblingDiscountValue", formatorvalue) Then
                ' "{0}" applies no currency or percent formatting, whatever the type code is; for
                ' example, 12.5 renders as "12.5" under en-US and "12,5" in cultures that use a
                ' comma for decimals.
                formatorvalue = String.Format("{0}", Term5InvoiceLineID_SiblingDiscountValue)
            End If
            Return formatorvalue
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountValue_Label As String
        Get
            Dim labeldsc As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_SiblingDiscountValue", labeldsc) Then
                labeldsc = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If
            Return labeldsc
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SiblingDiscountValue")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case Else
                    If ViewMode = FormViewModeEnum.Edit OrElse ViewMode = FormViewModeEnum.Filter Then
                        Return True
                    Else
                        ' This is an exact comparison of a Single with 0, so even a tiny value
                        ' such as 0.0001 counts as non-zero and the field shows.
                        If Term5InvoiceLineID_SiblingDiscountValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
            End Select
        End Get
    End Property


#End Region


End Class
