' Exposes, read-only, the fields of the term-two invoice line linked to a group member, so a view
' can show each one as a value, a caption, a visibility flag and, for most, formatted text. Every
' value getter reads the lookup Term2InvoiceLineID_DLInvoiceLineLK. It returns a sample value in
' design mode and a type default when no line is linked. The label and formatted getters first ask
' the user hooks UserGetLabelDsc and UserGetFormattedValue, and fall back to XperiosLanguage
' strings or built-in formatting only when the hook returns False. The visibility getters combine
' the result of UserCodeCheckVisibility with the current ViewMode, so a read-only field that is
' empty drops out of View mode.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.DataProxy
Partial Public Class GroupMemberViewModel : Inherits PupilActivityViewModel
    ''' <summary>
    ''' The hook result, keyed by the property's own name, is checked first. Hidden and Visible
    ''' settle the answer directly, ReadOnly hands the decision to the view mode, and any other
    ''' result hides the field.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SiblingDiscountValue")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ReadOnly
                    ' In View mode a read-only field is shown only when it holds something, e.g. 0
                    ' hides it and 2.5 shows it. In every other mode a read-only field stays
                    ' visible, even when it is zero.
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return Not Term2InvoiceLineID_SiblingDiscountValue = 0
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblDLInvoiceLine and its SiblingDiscount column as the source this field
    ''' is declared against.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscount As Decimal
        Get
            ' In the designer no invoice line is loaded, so a fixed sample value is returned to
            ' let bound controls render something.
            If Bootstrapper.IsDesignMode() Then
                Return 1
            End If

            ' The lookup property is read once into a local, so the null test and the member read
            ' use the same object and the lookup is evaluated once per get.
            Dim myObj As LKDLInvoiceLineViewModel = Term2InvoiceLineID_DLInvoiceLineLK
            ' When no invoice line is linked the discount reads as 0, and the visibility rule then
            ' treats it as empty in View mode.
            If myObj Is Nothing Then Return 0

            Return myObj.SiblingDiscount

        End Get
    End Property

    ''' <summary>
    ''' The display text goes to the hook first; only when the hook returns False is the value
    ''' formatted here.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscount_Formatted As String
        Get
            Dim objString As String = ""

            ' objString starts empty and is returned unchanged on the hook path, so a hook that
            ' returns True has to leave its text in objString.
            If UserGetFormattedValue("Term2InvoiceLineID_SiblingDiscount", objString) = False Then
                ' The "c" specifier formats the Decimal as currency in the current culture, with
                ' that culture's symbol and decimal places, e.g. 12.5 becomes a two-place amount
                ' with the symbol.
                objString = $"{Term2InvoiceLineID_SiblingDiscount:c}"
            End If
            Return objString
        End Get
    End Property


    ''' <summary>
    ''' A caption supplied by the hook wins. Otherwise the language lookup runs on key
    ''' SiblingDiscount, with "Sibling Discount" passed as its fallback text.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim objString As String = ""

            If UserGetLabelDsc("Term2InvoiceLineID_SiblingDiscount", objString) = False Then
                objString = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return objString
        End Get
    End Property


    ''' <summary>
    ''' Same decision as the other visibility getters, keyed "Term2InvoiceLineID_SiblingDiscount".
    ''' Because a missing line yields 0, such a read-only field is hidden in View mode.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SiblingDiscount")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ReadOnly
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return Not Term2InvoiceLineID_SiblingDiscount = 0
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=1 in the attribute declares the column as a single character.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscountType As String
        Get
            If Bootstrapper.IsDesignMode() Then
                ' The design-time sample is a readable placeholder, so string columns are easy to
                ' spot in the designer.
                Return "(MultiDiscountType Value)"
            End If

            Dim myObj As LKDLInvoiceLineViewModel = Term2InvoiceLineID_DLInvoiceLineLK
            ' For a String, Return Nothing gives a null reference when no line is linked, while
            ' the numeric getters give 0.
            If myObj Is Nothing Then Return Nothing

            Return myObj.MultiDiscountType

        End Get
    End Property

    ''' <summary>
    ''' The language key and fallback follow the same pattern as the other captions: hook first,
    ''' then key MultiDiscountType with "Multi Discount Type".
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscountType_Label As String
        Get
            Dim objString As String = ""

            If UserGetLabelDsc("Term2InvoiceLineID_MultiDiscountType", objString) = False Then
                objString = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If
            Return objString
        End Get
    End Property


    ''' <summary>
    ''' No _Formatted getter is declared for this String field, so views bind the raw value.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_MultiDiscountType")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ReadOnly
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' The VB = operator on strings treats Nothing as equal to "". As a
                            ' result, both a null type (no linked line) and an empty one hide the
                            ' field in View mode.
                            Return Not Term2InvoiceLineID_MultiDiscountType = ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the money fields, this value is a Single, so a change of type in the lookup affects
    ''' both the Return and the comparison with 0 below.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode() Then
                Return 1
            End If

            Dim myObj As LKDLInvoiceLineViewModel = Term2InvoiceLineID_DLInvoiceLineLK
            If myObj Is Nothing Then Return 0

            ' The lookup's value comes back unchanged, with no rounding or conversion.
            Return myObj.MultiDiscountValue

        End Get
    End Property

    ''' <summary>
    ''' Same hook-first pattern as the other formatted getters, keyed
    ''' "Term2InvoiceLineID_MultiDiscountValue".
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscountValue_Formatted As String
        Get
            Dim objString As String = ""

            If UserGetFormattedValue("Term2InvoiceLineID_MultiDiscountValue", objString) = False Then
                ' With no format specifier the Single is rendered with its default string form in
                ' the current culture, with no currency symbol, e.g. 15 shows as 15 rather than as
                ' an amount.
                objString = $"{Term2InvoiceLineID_MultiDiscountValue}"
            End If
            Return objString
        End Get
    End Property


    ''' <summary>
    ''' The caption comes from the hook, or from language key MultiDiscountValue with "Multi
    ''' Discount Value" as fallback.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscountValue_Label As String
        Get
            Dim objString As String = ""

            If UserGetLabelDsc("Term2InvoiceLineID_MultiDiscountValue", objString) = False Then
                objString = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If
            Return objString
        End Get
    End Property


    Public ReadOnly Property Term2InvoiceLineID_MultiDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_MultiDiscountValue")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ReadOnly
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' The test is an exact comparison of the Single with 0, so any nonzero
                            ' value, however small, counts as present and keeps the field visible
                            ' in View mode.
                            Return Not Term2InvoiceLineID_MultiDiscountValue = 0
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal money column MultiDiscount of tblDLInvoiceLine, read through the same lookup as the
    ''' other fields.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode() Then
                Return 1
            End If

            Dim myObj As LKDLInvoiceLineViewModel = Term2InvoiceLineID_DLInvoiceLineLK
            ' With no linked line this returns 0, the same result as a line whose multi discount
            ' is genuinely zero; callers can't tell the two apart from this value.
            If myObj Is Nothing Then Return 0

            Return myObj.MultiDiscount

        End Get
    End Property

    ''' <summary>
    ''' The hook may replace the text. Otherwise the value is formatted as currency for the current
    ''' culture.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscount_Formatted As String
        Get
            Dim objString As String = ""

            If UserGetFormattedValue("Term2InvoiceLineID_MultiDiscount", objString) = False Then
                objString = $"{Term2InvoiceLineID_MultiDiscount:c}"
            End If
            Return objString
        End Get
    End Property


    ''' <summary>
    ''' The caption fallback uses language key MultiDiscount and the text "Multi Discount".
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim objString As String = ""

            If UserGetLabelDsc("Term2InvoiceLineID_MultiDiscount", objString) = False Then
                objString = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return objString
        End Get
    End Property


    ''' <summary>
    ''' In View mode a read-only multi discount of 0 is hidden; in any other mode it shows even when
    ''' zero.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_MultiDiscount")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ReadOnly
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return Not Term2InvoiceLineID_MultiDiscount = 0
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal money column Discount, following the same design-mode, lookup and null-default steps
    ''' as the other Decimal getters.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term2InvoiceLineID_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode() Then
                Return 1
            End If

            Dim myObj As LKDLInvoiceLineViewModel = Term2InvoiceLineID_DLInvoiceLineLK
            ' A missing line reads as a discount of 0.
            If myObj Is Nothing Then Return 0

            Return myObj.Discount

        End Get
    End Property

    ''' <summary>
    ''' Currency formatting via "c" runs only when the hook declines by returning False.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_Discount_Formatted As String
        Get
            Dim objString As String = ""

            If UserGetFormattedValue("Term2InvoiceLineID_Discount", objString) = False Then
                objString = $"{Term2InvoiceLineID_Discount:c}"
            End If
            Return objString
        End Get
    End Property


    ''' <summary>
    ''' Here the key and the fallback text are both "Discount".
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_Discount_Label As String
        Get
            Dim objString As String = ""

            If UserGetLabelDsc("Term2InvoiceLineID_Discount", objString) = False Then
                objString = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return objString
        End Get
    End Property


    ''' <summary>
    ''' A read-only discount of 0 is hidden only in View mode. Hidden from the hook always wins,
    ''' whatever the value.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Discount")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ReadOnly
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return Not Term2InvoiceLineID_Discount = 0
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal money column GoodsValue, read through the shared invoice-line lookup.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term2InvoiceLineID_GoodsValue As Decimal
        Get
            If Bootstrapper.IsDesignMode() Then
                Return 1
            End If

            Dim myObj As LKDLInvoiceLineViewModel = Term2InvoiceLineID_DLInvoiceLineLK
            ' With no linked line the goods value is 0, which hides it in View mode when the hook
            ' reports ReadOnly.
            If myObj Is Nothing Then Return 0

            Return myObj.GoodsValue

        End Get
    End Property

    ''' <summary>
    ''' Culture-dependent currency text unless a hook supplies its own string.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_GoodsValue_Formatted As String
        Get
            Dim objString As String = ""

            If UserGetFormattedValue("Term2InvoiceLineID_GoodsValue", objString) = False Then
                objString = $"{Term2InvoiceLineID_GoodsValue:c}"
            End If
            Return objString
        End Get
    End Property


    ''' <summary>
    ''' The caption fallback uses key GoodsValue and text "Goods Value".
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_GoodsValue_Label As String
        Get
            Dim objString As String = ""

            If UserGetLabelDsc("Term2InvoiceLineID_GoodsValue", objString) = False Then
                objString = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return objString
        End Get
    End Property


    ''' <summary>
    ''' The usual visibility decision, keyed "Term2InvoiceLineID_GoodsValue"; an unrecognised hook
    ''' result hides the field.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_GoodsValue")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ReadOnly
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return Not Term2InvoiceLineID_GoodsValue = 0
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal money column VATValue, with the same defaults: 1 in design mode and 0 when no line
    ''' is linked.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term2InvoiceLineID_VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode() Then
                Return 1
            End If

            Dim myObj As LKDLInvoiceLineViewModel = Term2InvoiceLineID_DLInvoiceLineLK
            If myObj Is Nothing Then Return 0

            Return myObj.VATValue

        End Get
    End Property

    ''' <summary>
    ''' The hook may supply the text; otherwise the amount is shown with "c" currency formatting.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_VATValue_Formatted As String
        Get
            Dim objString As String = ""

            If UserGetFormattedValue("Term2InvoiceLineID_VATValue", objString) = False Then
                objString = $"{Term2InvoiceLineID_VATValue:c}"
            End If
            Return objString
        End Get
    End Property


    Public ReadOnly Property Term2InvoiceLineID_VATValue_Label As String
        Get
            Dim objString As String = ""

            If UserGetLabelDsc("Term2InvoiceLineID_VATValue", objString) = False Then
                ' The key and the fallback text are both "VATValue", as written.
                objString = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return objString
        End Get
    End Property


    ''' <summary>
    ''' In View mode a read-only VAT value of 0 is hidden, e.g. a line with no VAT shows no VAT
    ''' field.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_VATValue")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ReadOnly
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return Not Term2InvoiceLineID_VATValue = 0
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=255 in the attribute declares the Narrative column's length limit.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=255)>
    Public ReadOnly Property Term2InvoiceLineID_Narrative As String
        Get
            If Bootstrapper.IsDesignMode() Then
                Return "(Narrative Value)"
            End If

            Dim myObj As LKDLInvoiceLineViewModel = Term2InvoiceLineID_DLInvoiceLineLK
            ' Like the other String getter, this returns a null reference when no line is linked.
            If myObj Is Nothing Then Return Nothing

            Return myObj.Narrative

        End Get
    End Property

    ''' <summary>
    ''' No _Formatted getter exists for the narrative, so the raw text is what views bind.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_Narrative_Label As String
        Get
            Dim objString As String = ""

            If UserGetLabelDsc("Term2InvoiceLineID_Narrative", objString) = False Then
                objString = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return objString
        End Get
    End Property


    ''' <summary>
    ''' The visibility decision is keyed "Term2InvoiceLineID_Narrative".
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Narrative")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ReadOnly
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Because VB string equality treats Nothing as "", a null narrative
                            ' and an empty one both hide the field in View mode, while any text,
                            ' even a single space, shows it.
                            Return Not Term2InvoiceLineID_Narrative = ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' GUID column LedgerCode. It has no _Formatted getter, so any text shown for the code comes
    ''' from elsewhere.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term2InvoiceLineID_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode() Then
                ' In design mode a constant GUID parsed from its text form is returned as the
                ' sample value.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim myObj As LKDLInvoiceLineViewModel = Term2InvoiceLineID_DLInvoiceLineLK
            ' In a Guid getter, Return Nothing yields the structure's default value, not a null
            ' reference. A missing line therefore can't be detected by a null check on this
            ' property.
            If myObj Is Nothing Then Return Nothing

            Return myObj.LedgerCode

        End Get
    End Property

    ''' <summary>
    ''' The caption fallback uses key LedgerCode and text "Ledger Code".
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_LedgerCode_Label As String
        Get
            Dim objString As String = ""

            If UserGetLabelDsc("Term2InvoiceLineID_LedgerCode", objString) = False Then
                objString = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return objString
        End Get
    End Property


    Public ReadOnly Property Term2InvoiceLineID_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_LedgerCode")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ReadOnly
                    ' The inner Select has only Case Else, so a read-only ledger code is visible
                    ' in every view mode; no emptiness test is made on the GUID.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' GUID column ServiceType, with the same lookup and defaults as LedgerCode.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term2InvoiceLineID_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode() Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim myObj As LKDLInvoiceLineViewModel = Term2InvoiceLineID_DLInvoiceLineLK
            ' As with LedgerCode, this returns the Guid default rather than null when no line is
            ' linked.
            If myObj Is Nothing Then Return Nothing

            Return myObj.ServiceType

        End Get
    End Property

    ''' <summary>
    ''' The caption fallback uses key ServiceType and text "Service Type".
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_ServiceType_Label As String
        Get
            Dim objString As String = ""

            If UserGetLabelDsc("Term2InvoiceLineID_ServiceType", objString) = False Then
                objString = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return objString
        End Get
    End Property


    Public ReadOnly Property Term2InvoiceLineID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_ServiceType")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ReadOnly
                    ' Only Case Else exists, so ViewMode never changes the result; a read-only
                    ' service type is always shown.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte code for the kind of invoice line. The _Formatted getter turns it into text, and the
    ''' per-option _Visible getters below control the individual choices.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term2InvoiceLineID_SourceType As Byte
        Get
            If Bootstrapper.IsDesignMode() Then
                ' The design-time sample is 0, which the formatted getter shows as "Manual".
                Return 0
            End If

            Dim myObj As LKDLInvoiceLineViewModel = Term2InvoiceLineID_DLInvoiceLineLK
            ' A missing line also yields 0, so the formatted text reads "Manual" both when no line
            ' is linked and for a genuinely manual line.
            If myObj Is Nothing Then Return 0

            Return myObj.SourceType

        End Get
    End Property

    ''' <summary>
    ''' A hook may supply its own text. Otherwise a fixed English label is picked per code, and
    ''' these labels are not passed through XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_Formatted As String
        Get
            Dim objString As String = ""

            If UserGetFormattedValue("Term2InvoiceLineID_SourceType", objString) = False Then
                ' Each Case matches one exact value, so listing 11 to 19 before 2 to 6 does not
                ' change the result. Codes with no Case, e.g. 7 or 14, fall to Case Else and show
                ' as empty text.
                Select Case Term2InvoiceLineID_SourceType
                    Case 0
                        objString = "Manual"
                    Case 1
                        objString = "Tuition Charge"
                    Case 11
                        objString = "Audition"
                    Case 12
                        objString = "Event Charge"
                    Case 13
                        objString = "Study Charge"
                    Case 15
                        objString = "Exam Session Charge"
                    Case 16
                        objString = "Group Membership Extra"
                    Case 17
                        objString = "Event Extra"
                    Case 18
                        objString = "Exam Session Accompanist"
                    Case 19
                        objString = "Delivery Charge"
                    Case 2
                        objString = "Group Membership"
                    Case 3
                        objString = "Hire Charge"
                    Case 4
                        objString = "School Contract"
                    Case 5
                        objString = "Tuition Subsidy"
                    Case 6
                        objString = "Hire Subsidy"
                    Case Else
                        objString = ""
                End Select
            End If
            Return objString
        End Get
    End Property


    ''' <summary>
    ''' The caption fallback uses key SourceType and text "Source Type".
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_Label As String
        Get
            Dim objString As String = ""

            If UserGetLabelDsc("Term2InvoiceLineID_SourceType", objString) = False Then
                objString = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If
            Return objString
        End Get
    End Property


    Public ReadOnly Property Term2InvoiceLineID_SourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ReadOnly
                    ' Only Case Else exists, so a read-only source type is shown in every view
                    ' mode, including when the code is 0.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the source type choices, keyed by the field name plus an option
    ''' suffix. Unlike the field-level getters, ReadOnly returns True here without consulting
    ''' ViewMode.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_Manual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_Manual")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ReadOnly
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The suffix TuitionCharge matches the text the formatted getter shows for code 1; its
    ''' visibility comes from the hook alone.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_TuitionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_TuitionCharge")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ReadOnly
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The visibility of the Audition option follows its own hook key, independent of the current
    ''' SourceType value.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_Audition")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ReadOnly
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Hidden hides the EventCharge option, while Visible and ReadOnly both show it. Any other hook
    ''' result hides it.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_EventCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_EventCharge")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ReadOnly
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The StudyCharge option is decided by the hook alone, the same way as its siblings.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_StudyCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_StudyCharge")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ReadOnly
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key suffix ExamSessionCharge matches the text shown for code 15.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_ExamSessionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_ExamSessionCharge")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ReadOnly
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The GroupMembershipExtra option is hidden unless the hook reports Visible or ReadOnly.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_GroupMembershipExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_GroupMembershipExtra")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ReadOnly
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The EventExtra option is decided by its own key, so hiding it leaves the other options
    ''' unaffected.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_EventExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_EventExtra")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ReadOnly
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key suffix ExamSessionAccompanist matches the text shown for code 18.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_ExamSessionAccompanist_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_ExamSessionAccompanist")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ReadOnly
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The DeliveryCharge option follows the same three-way hook rule, with no view-mode check.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_DeliveryCharge")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ReadOnly
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key suffix GroupMembership matches the text shown for code 2. As with every option
    ''' getter, a read-only result still shows the option.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_GroupMembership_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_GroupMembership")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ReadOnly
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
End Class
