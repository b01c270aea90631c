' Exposes fields of the invoice line reached through InvoiceLineTransID_DLInvoiceLineLK as
' read-only view-model properties. Each field has companion _Label and _Visible properties, and
' some have a _Formatted property, for a view to bind to. Every value getter returns a fixed
' placeholder when Bootstrapper.IsDesignMode is set; otherwise it reads the matching member of the
' lookup through a null-conditional access, so each call re-reads the lookup and nothing is
' cached. Labels and formatted text first ask the hooks UserGetLabelDsc or UserGetFormattedValue,
' and fall back to XperiosLanguage strings or String.Format only when the hook reports False.
' Visibility first asks UserCodeCheckVisibility, whose ForceFalse and ForceTrue results win
' outright; with None, every field except LedgerCode hides in Readonly view mode when its value is
' empty or zero.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels


Partial Public Class ApplicationLineViewModel

    ''' <summary>
    ''' Tags the property with table tblDLInvoiceLine and column DiscountCodeID. It is declared
    ''' Guid? so that the null-conditional read yields Nothing when the lookup is Nothing, a case
    ''' the Readonly visibility test below detects through HasValue.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property InvoiceLineTransID_DiscountCodeID As Guid?
        Get
            ' In design mode the getter never touches the lookup and returns a parsed constant, so
            ' the field can be rendered without loaded data.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The ?. access short-circuits to Nothing when InvoiceLineTransID_DLInvoiceLineLK
                ' is Nothing instead of throwing.
                Return InvoiceLineTransID_DLInvoiceLineLK?.DiscountCodeID
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label text for the DiscountCodeID field, resolved on every read so that a hook or language
    ''' change shows on the next binding refresh.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_DiscountCodeID_Label As String
        Get
            Dim returnValue As String = ""
            ' The user hook gets first say, keyed by the property name through NameOf so a rename
            ' keeps the key in step. When the hook reports True, returnValue is returned as the
            ' hook left it.
            If Me.UserGetLabelDsc(NameOf(InvoiceLineTransID_DiscountCodeID), returnValue) = False Then
                ' Fallback lookup keyed by the bare column name, with the English text passed as
                ' the default for when no translation is found.
                returnValue = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return returnValue
        End Get
    End Property


    ''' <summary>
    ''' Decides whether the DiscountCodeID field shows. The same three-step rule, override then view
    ''' mode then value, is repeated for each field below.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_DiscountCodeID_Visible As Boolean
        Get
            ' An override from UserCodeCheckVisibility decides first: ForceFalse hides and
            ' ForceTrue shows, regardless of view mode or current value.
            Select Case UserCodeCheckVisibility(NameOf(InvoiceLineTransID_DiscountCodeID))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                ' None means no override, so the result falls to the view mode and, in Readonly
                ' mode, to the current value.
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' In Readonly mode an absent ID hides the field. For example, a line
                            ' with no discount code, or a missing lookup, gives HasValue False and
                            ' the field is hidden. In any other view mode the field shows even
                            ' when empty.
                            Select Case InvoiceLineTransID_DiscountCodeID.HasValue
                                Case False
                                    Return False
                                Case Else
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select
                ' Any CheckVisibilityEnum value other than the three handled above lands here and
                ' hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal amount column. Design mode returns 1, a non-zero sample that also keeps the Readonly
    ''' visibility test below showing the field.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property InvoiceLineTransID_DiscountCodeAmt As Decimal
        Get
            ' As with every value getter here, the design-mode branch is checked first so no data
            ' access happens in a designer.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return InvoiceLineTransID_DLInvoiceLineLK?.DiscountCodeAmt
            End If
        End Get
    End Property


    ''' <summary>
    ''' Display text for the amount. The hook may supply any string; otherwise the amount is shown
    ''' as currency.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_DiscountCodeAmt_Formatted As String
        Get
            Dim returnValue As String = ""
            ' The hook is tried first; only when it reports False is String.Format used.
            If Me.UserGetFormattedValue(NameOf(InvoiceLineTransID_DiscountCodeAmt), returnValue) = False Then
                ' The c specifier applies the current culture's currency symbol, separators and
                ' default decimal places. For example, 12.5 under a two-decimal culture becomes
                ' the symbol plus 12.50, and a negative amount follows the culture's
                ' negative-currency pattern.
                returnValue = String.Format("{0:c}", InvoiceLineTransID_DiscountCodeAmt)
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_DiscountCodeAmt_Label As String
        Get
            Dim returnValue As String = ""
            If Me.UserGetLabelDsc(NameOf(InvoiceLineTransID_DiscountCodeAmt), returnValue) = False Then
                returnValue = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return returnValue
        End Get
    End Property


    ''' <summary>
    ''' Visibility for the amount, following the same override-first rule as DiscountCodeID.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InvoiceLineTransID_DiscountCodeAmt))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' In Readonly mode only an amount of exactly 0 hides the field. Any
                            ' non-zero amount, negative or positive, shows it.
                            Select Case InvoiceLineTransID_DiscountCodeAmt
                                Case 0
                                    Return False
                                Case Else
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Description column with a declared MaxLength of 255. The design placeholder is readable text
    ''' so the layout shows a sample.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property InvoiceLineTransID_DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DiscountDsc Value)"
            Else
                ' Outside design mode the result is Nothing when the lookup is Nothing.
                Return InvoiceLineTransID_DLInvoiceLineLK?.DiscountDsc
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_DiscountDsc_Label As String
        Get
            Dim returnValue As String = ""
            If Me.UserGetLabelDsc(NameOf(InvoiceLineTransID_DiscountDsc), returnValue) = False Then
                returnValue = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return returnValue
        End Get
    End Property


    ''' <summary>
    ''' Visibility for the discount description, using a blank-text test instead of a zero or
    ''' HasValue test.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InvoiceLineTransID_DiscountDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' Select Case on a string uses VB's = comparison, under which Nothing
                            ' equals "". So in Readonly mode both a blank description and a
                            ' missing lookup hide the field.
                            Select Case InvoiceLineTransID_DiscountDsc
                                Case ""
                                    Return False
                                Case Else
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Single-character code column. Design mode returns P, one of the two codes that the
    ''' _Formatted property turns into a word.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property InvoiceLineTransID_SiblingDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "P"
            Else
                Return InvoiceLineTransID_DLInvoiceLineLK?.SiblingDiscountType
            End If
        End Get
    End Property


    ''' <summary>
    ''' Turns the stored code into a display word, unless the hook supplies text.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_SiblingDiscountType_Formatted As String
        Get
            Dim returnValue As String = ""
            If Me.UserGetFormattedValue(NameOf(InvoiceLineTransID_SiblingDiscountType), returnValue) = False Then
                ' A Nothing code, as from a missing lookup, is mapped straight to "" before the
                ' code is matched.
                If InvoiceLineTransID_SiblingDiscountType Is Nothing Then
                    returnValue = ""
                Else
                    ' Codes map to fixed English words, P to Percentage and V to Value. Unlike the
                    ' labels, these words are not passed through XperiosLanguage.
                    Select Case InvoiceLineTransID_SiblingDiscountType
                        Case "P"
                            returnValue = "Percentage"
                        Case "V"
                            returnValue = "Value"
                        ' Any other code formats as empty text rather than echoing the raw code.
                        Case Else
                            returnValue = ""
                    End Select
                End If
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_SiblingDiscountType_Label As String
        Get
            Dim returnValue As String = ""
            If Me.UserGetLabelDsc(NameOf(InvoiceLineTransID_SiblingDiscountType), returnValue) = False Then
                returnValue = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return returnValue
        End Get
    End Property


    ''' <summary>
    ''' Visibility for the code field itself, separate from the two option visibilities below.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_SiblingDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InvoiceLineTransID_SiblingDiscountType))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' In Readonly mode a blank code, or a Nothing one by VB string
                            ' comparison, hides the field. An unrecognised code still shows, even
                            ' though its _Formatted text is empty.
                            Select Case InvoiceLineTransID_SiblingDiscountType
                                Case ""
                                    Return False
                                Case Else
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Percentage choice of SiblingDiscountType. It is keyed by a literal name,
    ''' which the override hook must match exactly.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_SiblingDiscountType_Percentage_Visible As Boolean
        Get
            ' The option's own name is what the hook is asked about, not the SiblingDiscountType
            ' property name, so each choice can be overridden separately.
            Select Case UserCodeCheckVisibility("InvoiceLineTransID_SiblingDiscountType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    ' With no override the option always shows, whatever the view mode or the
                    ' current code. Only ForceFalse or an unlisted enum value hides it.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the Value choice. The two choices are checked independently, so overrides can
    ''' hide either one or both.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_SiblingDiscountType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceLineTransID_SiblingDiscountType_Value")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Declared Single, unlike the Decimal money fields. Its _Formatted property uses general
    ''' formatting rather than currency.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
    Public ReadOnly Property InvoiceLineTransID_SiblingDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return InvoiceLineTransID_DLInvoiceLineLK?.SiblingDiscountValue
            End If
        End Get
    End Property


    ''' <summary>
    ''' Display text for the Single, unless the hook supplies text.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_SiblingDiscountValue_Formatted As String
        Get
            Dim returnValue As String = ""
            If Me.UserGetFormattedValue(NameOf(InvoiceLineTransID_SiblingDiscountValue), returnValue) = False Then
                ' The {0} format gives the Single's general text in the current culture, with no
                ' currency symbol and no fixed decimals. For example, 12.5 becomes 12.5, or 12,5
                ' where the comma is the decimal separator.
                returnValue = String.Format("{0}", InvoiceLineTransID_SiblingDiscountValue)
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_SiblingDiscountValue_Label As String
        Get
            Dim returnValue As String = ""
            If Me.UserGetLabelDsc(NameOf(InvoiceLineTransID_SiblingDiscountValue), returnValue) = False Then
                returnValue = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If
            Return returnValue
        End Get
    End Property


    ''' <summary>
    ''' Visibility for the Single value, following the same override-first rule.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_SiblingDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InvoiceLineTransID_SiblingDiscountValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' The Single is compared with the integer 0, so in Readonly mode only
                            ' an exact zero hides the field.
                            Select Case InvoiceLineTransID_SiblingDiscountValue
                                Case 0
                                    Return False
                                Case Else
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal money column read from the lookup's SiblingDiscount, formatted as currency below.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property InvoiceLineTransID_SiblingDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return InvoiceLineTransID_DLInvoiceLineLK?.SiblingDiscount
            End If
        End Get
    End Property


    ''' <summary>
    ''' Currency fallback, as for DiscountCodeAmt, unless UserGetFormattedValue supplies text.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_SiblingDiscount_Formatted As String
        Get
            Dim returnValue As String = ""
            If Me.UserGetFormattedValue(NameOf(InvoiceLineTransID_SiblingDiscount), returnValue) = False Then
                returnValue = String.Format("{0:c}", InvoiceLineTransID_SiblingDiscount)
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_SiblingDiscount_Label As String
        Get
            Dim returnValue As String = ""
            If Me.UserGetLabelDsc(NameOf(InvoiceLineTransID_SiblingDiscount), returnValue) = False Then
                returnValue = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return returnValue
        End Get
    End Property


    ''' <summary>
    ''' Override first. Then, in Readonly mode, a zero amount hides the field; in every other case
    ''' it shows.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_SiblingDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InvoiceLineTransID_SiblingDiscount))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            Select Case InvoiceLineTransID_SiblingDiscount
                                Case 0
                                    Return False
                                Case Else
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Single-character code column, read as a raw string from the lookup's MultiDiscountType.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property InvoiceLineTransID_MultiDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MultiDiscountType Value)"
            Else
                ' Nothing when the lookup is Nothing, which the Readonly visibility test treats
                ' like a blank code.
                Return InvoiceLineTransID_DLInvoiceLineLK?.MultiDiscountType
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_MultiDiscountType_Label As String
        Get
            Dim returnValue As String = ""
            If Me.UserGetLabelDsc(NameOf(InvoiceLineTransID_MultiDiscountType), returnValue) = False Then
                returnValue = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If
            Return returnValue
        End Get
    End Property


    ''' <summary>
    ''' Visibility for the multi discount code, using the same blank-text test as DiscountDsc.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_MultiDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InvoiceLineTransID_MultiDiscountType))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' By VB string comparison, both "" and Nothing match this case, so in
                            ' Readonly mode either hides the field.
                            Select Case InvoiceLineTransID_MultiDiscountType
                                Case ""
                                    Return False
                                Case Else
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Single like SiblingDiscountValue, so its formatting and zero test follow the same pattern.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
    Public ReadOnly Property InvoiceLineTransID_MultiDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return InvoiceLineTransID_DLInvoiceLineLK?.MultiDiscountValue
            End If
        End Get
    End Property


    ''' <summary>
    ''' General {0} formatting of the Single in the current culture, used only when the hook reports
    ''' False.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_MultiDiscountValue_Formatted As String
        Get
            Dim returnValue As String = ""
            If Me.UserGetFormattedValue(NameOf(InvoiceLineTransID_MultiDiscountValue), returnValue) = False Then
                returnValue = String.Format("{0}", InvoiceLineTransID_MultiDiscountValue)
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_MultiDiscountValue_Label As String
        Get
            Dim returnValue As String = ""
            If Me.UserGetLabelDsc(NameOf(InvoiceLineTransID_MultiDiscountValue), returnValue) = False Then
                returnValue = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If
            Return returnValue
        End Get
    End Property


    ''' <summary>
    ''' Override first. Then, in Readonly mode, an exact zero hides the value; any other value
    ''' shows.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_MultiDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InvoiceLineTransID_MultiDiscountValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            Select Case InvoiceLineTransID_MultiDiscountValue
                                Case 0
                                    Return False
                                Case Else
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal money column read from the lookup's MultiDiscount, with a design sample of 1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property InvoiceLineTransID_MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return InvoiceLineTransID_DLInvoiceLineLK?.MultiDiscount
            End If
        End Get
    End Property


    ''' <summary>
    ''' Currency text in the current culture unless the hook supplies its own.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_MultiDiscount_Formatted As String
        Get
            Dim returnValue As String = ""
            If Me.UserGetFormattedValue(NameOf(InvoiceLineTransID_MultiDiscount), returnValue) = False Then
                returnValue = String.Format("{0:c}", InvoiceLineTransID_MultiDiscount)
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_MultiDiscount_Label As String
        Get
            Dim returnValue As String = ""
            If Me.UserGetLabelDsc(NameOf(InvoiceLineTransID_MultiDiscount), returnValue) = False Then
                returnValue = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return returnValue
        End Get
    End Property


    ''' <summary>
    ''' Same visibility rule as the other money fields: zero hides only in Readonly mode.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_MultiDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InvoiceLineTransID_MultiDiscount))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            Select Case InvoiceLineTransID_MultiDiscount
                                Case 0
                                    Return False
                                Case Else
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal money column read from the lookup's Discount, separate from the sibling and multi
    ''' discount amounts above.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property InvoiceLineTransID_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return InvoiceLineTransID_DLInvoiceLineLK?.Discount
            End If
        End Get
    End Property


    ''' <summary>
    ''' Currency fallback. For example, 0 formats as the currency symbol with zero in the culture's
    ''' decimal places.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_Discount_Formatted As String
        Get
            Dim returnValue As String = ""
            If Me.UserGetFormattedValue(NameOf(InvoiceLineTransID_Discount), returnValue) = False Then
                returnValue = String.Format("{0:c}", InvoiceLineTransID_Discount)
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_Discount_Label As String
        Get
            Dim returnValue As String = ""
            If Me.UserGetLabelDsc(NameOf(InvoiceLineTransID_Discount), returnValue) = False Then
                ' The English default and the key are the same word here.
                returnValue = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return returnValue
        End Get
    End Property


    ''' <summary>
    ''' In Readonly mode a zero discount hides the field; in any other mode it shows even at zero.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InvoiceLineTransID_Discount))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            Select Case InvoiceLineTransID_Discount
                                Case 0
                                    Return False
                                Case Else
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal money column read from the lookup's GoodsValue.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property InvoiceLineTransID_GoodsValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return InvoiceLineTransID_DLInvoiceLineLK?.GoodsValue
            End If
        End Get
    End Property


    ''' <summary>
    ''' Currency text unless UserGetFormattedValue reports True with its own text.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_GoodsValue_Formatted As String
        Get
            Dim returnValue As String = ""
            If Me.UserGetFormattedValue(NameOf(InvoiceLineTransID_GoodsValue), returnValue) = False Then
                returnValue = String.Format("{0:c}", InvoiceLineTransID_GoodsValue)
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_GoodsValue_Label As String
        Get
            Dim returnValue As String = ""
            If Me.UserGetLabelDsc(NameOf(InvoiceLineTransID_GoodsValue), returnValue) = False Then
                returnValue = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return returnValue
        End Get
    End Property


    ''' <summary>
    ''' Override first, then the Readonly zero test, as for the other amounts.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InvoiceLineTransID_GoodsValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            Select Case InvoiceLineTransID_GoodsValue
                                Case 0
                                    Return False
                                Case Else
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal money column read from the lookup's VATValue.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property InvoiceLineTransID_VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return InvoiceLineTransID_DLInvoiceLineLK?.VATValue
            End If
        End Get
    End Property


    ''' <summary>
    ''' Currency fallback in the current culture, used only when the hook reports False.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_VATValue_Formatted As String
        Get
            Dim returnValue As String = ""
            If Me.UserGetFormattedValue(NameOf(InvoiceLineTransID_VATValue), returnValue) = False Then
                returnValue = String.Format("{0:c}", InvoiceLineTransID_VATValue)
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_VATValue_Label As String
        Get
            Dim returnValue As String = ""
            If Me.UserGetLabelDsc(NameOf(InvoiceLineTransID_VATValue), returnValue) = False Then
                ' The default label text equals the key VATValue, with no space. A translation
                ' from XperiosLanguage or a hook label replaces it.
                returnValue = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return returnValue
        End Get
    End Property


    ''' <summary>
    ''' In Readonly mode a zero VAT value hides the field; otherwise it shows.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InvoiceLineTransID_VATValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            Select Case InvoiceLineTransID_VATValue
                                Case 0
                                    Return False
                                Case Else
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text column with a declared MaxLength of 255. The design placeholder is sample text.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=255)>
    Public ReadOnly Property InvoiceLineTransID_Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Narrative Value)"
            Else
                Return InvoiceLineTransID_DLInvoiceLineLK?.Narrative
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label resolved through the hook first, then the language string keyed Narrative.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_Narrative_Label As String
        Get
            Dim returnValue As String = ""
            If Me.UserGetLabelDsc(NameOf(InvoiceLineTransID_Narrative), returnValue) = False Then
                returnValue = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return returnValue
        End Get
    End Property


    ''' <summary>
    ''' Visibility for the narrative, using the blank-text test.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InvoiceLineTransID_Narrative))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' A blank or Nothing narrative hides the field only in Readonly mode.
                            Select Case InvoiceLineTransID_Narrative
                                Case ""
                                    Return False
                                Case Else
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Declared as a non-nullable Guid, unlike DiscountCodeID, so its visibility below applies no
    ''' HasValue test.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property InvoiceLineTransID_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return InvoiceLineTransID_DLInvoiceLineLK?.LedgerCode
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label resolved through the hook first, then the language string keyed LedgerCode.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_LedgerCode_Label As String
        Get
            Dim returnValue As String = ""
            If Me.UserGetLabelDsc(NameOf(InvoiceLineTransID_LedgerCode), returnValue) = False Then
                returnValue = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return returnValue
        End Get
    End Property


    ''' <summary>
    ''' Visibility for the ledger code, which has no value-based hiding.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InvoiceLineTransID_LedgerCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    ' Both the Readonly branch and every other view mode return True, so with no
                    ' override the ledger code always shows, whatever its value.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
