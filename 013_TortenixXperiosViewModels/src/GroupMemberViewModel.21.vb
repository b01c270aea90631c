' Exposes fields of the record held in Term3InvoiceLineID_DLInvoiceLineLK as read-only properties
' of GroupMemberViewModel, where a column can have up to four companions: the raw value, a
' _Formatted currency string, a _Label caption and a _Visible flag. Each value getter returns a
' fixed sample when Bootstrapper.IsDesignMode is set; otherwise it reads the lookup through the
' null-conditional operator, with no caching, so every get sees the current lookup. The
' _Formatted, _Label and _Visible getters first pass the property's own name to a user hook
' (UserGetFormattedValue, UserGetLabelDsc, UserCodeCheckVisibility). They fall back to built-in
' behaviour only when the hook returns False or reports Notspecified. In that fallback, grid view
' mode hides most columns whose value is zero, empty or Nothing, and other view modes show them.
Imports System.ComponentModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core


Partial Public Class GroupMemberViewModel

    ''' <summary>
    ''' In grid mode with no user override, this column hides only when Term3InvoiceLineID_Bursary2
    ''' Is Nothing, and any other value keeps it visible.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Bursary2_Visible As Boolean
        Get
            ' The hook is keyed by the exact property name as a string literal. Renaming the
            ' property without changing this literal would leave any rule stored under the old
            ' name unmatched, and the getter would fall into its default path.
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified means the hook has no opinion, so the result falls to the view-mode
                ' rule below instead of a fixed answer.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Grid
                            ' Only grid mode applies the emptiness test. Every other ViewModeEnum
                            ' value reaches Case Else and shows the column regardless of its
                            ' content.
                            Return If(Term3InvoiceLineID_Bursary2 Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
                ' Any CheckVisibilityEnum value other than Hide, Show and Notspecified lands here
                ' and hides the column, so an unrecognised result defaults to hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries table tblDLInvoiceLine and column Bursary1Amt as plain strings. The
    ''' compiler does not check them against the property, so they have to be kept in step with the
    ''' column by hand.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property Term3InvoiceLineID_Bursary1Amt As Decimal
        Get
            ' In design mode the getter returns 1D without reading the lookup, so it yields a
            ' number even when no record has been loaded.
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                ' When the lookup is Nothing, ?. produces a Nothing Decimal?, and If(..., 0D)
                ' replaces it with 0. A missing lookup therefore reads as 0, and in grid mode the
                ' matching _Visible getter then hides the column.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK?.Bursary1Amt, 0D)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The getter produces the display text for Bursary1Amt, while the raw Decimal stays available
    ''' for arithmetic and comparison.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Bursary1Amt_Formatted As String
        Get
            Dim formatted As String = ""
            ' The hook writes into formatted by reference. A True return makes that text the
            ' result outright, and a False return ignores whatever was written, so the currency
            ' fallback runs.
            If UserGetFormattedValue("Term3InvoiceLineID_Bursary1Amt", formatted) Then Return formatted
            ' The fallback uses the standard "c" currency specifier under the current culture. For
            ' example, 1234.5 becomes $1,234.50 under en-US, and a 0 coming from a missing lookup
            ' prints as $0.00, not as an empty string.
            Return String.Format("{0:c}", Term3InvoiceLineID_Bursary1Amt)
        End Get
    End Property

    ''' <summary>
    ''' The caption is resolved on every get, so a change in the user hook or language table shows
    ''' up the next time the binding reads it.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Bursary1Amt_Label As String
        Get
            Dim labelText As String = ""
            ' A True return from UserGetLabelDsc uses labelText as the caption, and the language
            ' lookup is skipped entirely.
            If UserGetLabelDsc("Term3InvoiceLineID_Bursary1Amt", labelText) Then Return labelText
            ' The two lookups use different keys: the hook receives the prefixed name
            ' Term3InvoiceLineID_Bursary1Amt, while GetLanguageString receives only Bursary1Amt,
            ' along with "Bursary 1 Amt" as the default caption.
            Return XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
        End Get
    End Property

    ''' <summary>
    ''' The grid test here compares the Decimal value against zero, not against Nothing, because the
    ''' value getter has already turned a missing lookup into 0.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Grid
                            ' For example, 0.00 equals 0 and hides the column in a grid, 0.01
                            ' shows it, and a negative amount such as -5 also shows it because
                            ' only exact zero is treated as empty.
                            Return If(Term3InvoiceLineID_Bursary1Amt = 0, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bursary2Amt follows the same pattern as Bursary1Amt: design-mode 1D, otherwise the lookup
    ''' value with 0 when the lookup is Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property Term3InvoiceLineID_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                ' The If(..., 0D) wrapper makes a missing lookup read as 0, so the formatted text
                ' is $0.00 under en-US and the grid view hides the column.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK?.Bursary2Amt, 0D)
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_Bursary2Amt_Formatted As String
        Get
            Dim formatted As String = ""
            ' Any caller-supplied text from the hook takes priority over the currency fallback on
            ' the next line.
            If UserGetFormattedValue("Term3InvoiceLineID_Bursary2Amt", formatted) Then Return formatted
            Return String.Format("{0:c}", Term3InvoiceLineID_Bursary2Amt)
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_Bursary2Amt_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_Bursary2Amt", labelText) Then Return labelText
            ' Without a hook result or translation, the caption shows the default text "Bursary 2
            ' Amt".
            Return XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_Bursary2Amt_Visible As Boolean
        Get
            ' The hook key matches the property name Term3InvoiceLineID_Bursary2Amt, not the
            ' _Visible property's own name.
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Grid
                            ' In grid mode a zero Bursary2Amt, including one produced by a missing
                            ' lookup, hides the column.
                            Return If(Term3InvoiceLineID_Bursary2Amt = 0, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property Term3InvoiceLineID_Remission As System.Guid?
        Get
            ' Design mode returns a Guid parsed from a constant string, wrapped as a non-Nothing
            ' Guid?, so the grid check in _Visible treats it as present and shows the column.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' There is no If(...) default here: when the lookup is Nothing the result is
                ' Nothing, and the _Visible getter below relies on that to hide the column in grid
                ' mode.
                Return Term3InvoiceLineID_DLInvoiceLineLK?.Remission
            End If
        End Get
    End Property

    ''' <summary>
    ''' The Guid columns in this file have no _Formatted companion, because only the Decimal columns
    ''' go through the currency format.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Remission_Label As String
        Get
            Dim labelText As String = ""
            ' The hook key is Term3InvoiceLineID_Remission and the language key is Remission, the
            ' same split between prefixed and bare names used by every label here.
            If UserGetLabelDsc("Term3InvoiceLineID_Remission", labelText) Then Return labelText
            Return XperiosLanguage.GetLanguageString("Remission", "Remission")
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Grid
                            ' The Is Nothing test in grid mode works because the value is a Guid?.
                            ' Both a missing lookup and a lookup whose Remission is Nothing hide
                            ' the column.
                            Return If(Term3InvoiceLineID_Remission Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' RemissionAmt is a Decimal read with a 0 default, so its grid visibility depends on zero
    ''' rather than on Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property Term3InvoiceLineID_RemissionAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                ' When the lookup is Nothing, the getter returns 0, not Nothing, so callers can
                ' use the value directly in arithmetic.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK?.RemissionAmt, 0D)
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_RemissionAmt_Formatted As String
        Get
            Dim formatted As String = ""
            ' If the hook declines, the amount is shown in current-culture currency format, so 250
            ' shows as $250.00 under en-US.
            If UserGetFormattedValue("Term3InvoiceLineID_RemissionAmt", formatted) Then Return formatted
            Return String.Format("{0:c}", Term3InvoiceLineID_RemissionAmt)
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_RemissionAmt_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_RemissionAmt", labelText) Then Return labelText
            Return XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_RemissionAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Grid
                            ' For example, a RemissionAmt of 0 hides the column in a grid view,
                            ' while 250 shows it.
                            Return If(Term3InvoiceLineID_RemissionAmt = 0, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DiscountCodeID is a nullable Guid read straight from the lookup, with the same design-mode
    ''' and Nothing handling as Remission.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeID As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The result is Nothing both when the lookup is missing and when the lookup's
                ' DiscountCodeID is Nothing, and the code does not tell the two cases apart.
                Return Term3InvoiceLineID_DLInvoiceLineLK?.DiscountCodeID
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeID_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_DiscountCodeID", labelText) Then Return labelText
            ' The default caption "Discount Code ID" applies only when neither the hook nor the
            ' language table supplies one.
            Return XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Grid
                            ' The grid test hides the column when no discount code Guid is
                            ' present.
                            Return If(Term3InvoiceLineID_DiscountCodeID Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DiscountCodeAmt follows the Decimal pattern: design-mode 1D, otherwise the lookup value with
    ''' 0 when the lookup is Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                ' The 0D default keeps the formatted text and the grid zero test working when no
                ' lookup is loaded.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK?.DiscountCodeAmt, 0D)
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeAmt_Formatted As String
        Get
            Dim formatted As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_DiscountCodeAmt", formatted) Then Return formatted
            ' String.Format with "{0:c}" boxes the Decimal and formats it under the current
            ' culture, so the output varies with the thread's culture settings.
            Return String.Format("{0:c}", Term3InvoiceLineID_DiscountCodeAmt)
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_DiscountCodeAmt", labelText) Then Return labelText
            Return XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Grid
                            ' For example, an amount of exactly 0 hides the column in a grid, and
                            ' any non-zero amount shows it.
                            Return If(Term3InvoiceLineID_DiscountCodeAmt = 0, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=255 travels only in the attribute, and this getter neither checks nor truncates
    ''' the string it returns.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term3InvoiceLineID_DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode placeholder is a visible marker string, so a designer surface
                ' shows text in the field instead of an empty box.
                Return "(DiscountDsc Value)"
            Else
                ' When the lookup is Nothing, the result is a Nothing string; there is no default
                ' to an empty string here.
                Return Term3InvoiceLineID_DLInvoiceLineLK?.DiscountDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_DiscountDsc_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_DiscountDsc", labelText) Then Return labelText
            ' The default caption "Discount" is the same default used by
            ' Term3InvoiceLineID_Discount_Label below. Without a hook result or translation, the
            ' two columns therefore show identical captions even though their language keys
            ' differ.
            Return XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Grid
                            ' Visual Basic's = treats a Nothing string as equal to "", so both a
                            ' missing lookup and an empty DiscountDsc hide the column in a grid. A
                            ' string of spaces is not equal to "" and stays visible.
                            Return If(Term3InvoiceLineID_DiscountDsc = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' SiblingDiscount is a Decimal read with a 0 default, so a missing lookup reads as no
    ''' discount.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                ' The If(..., 0D) wrapper turns a missing lookup into 0, so the _Visible getter
                ' below hides the column in grid mode in that case.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK?.SiblingDiscount, 0D)
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscount_Formatted As String
        Get
            Dim formatted As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_SiblingDiscount", formatted) Then Return formatted
            ' The discount is formatted as currency under the current culture, so 15 shows as
            ' $15.00 under en-US.
            Return String.Format("{0:c}", Term3InvoiceLineID_SiblingDiscount)
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_SiblingDiscount", labelText) Then Return labelText
            Return XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Grid
                            ' For example, a sibling discount of exactly 0 hides the column in a
                            ' grid, and any non-zero value shows it.
                            Return If(Term3InvoiceLineID_SiblingDiscount = 0, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MultiDiscount is a Decimal column tied by its attribute to tblDLInvoiceLine.MultiDiscount.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                ' The lookup's value is returned directly, without the If(..., 0D) wrapper used by
                ' the Decimal columns above.
                Return Term3InvoiceLineID_DLInvoiceLineLK?.MultiDiscount
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_MultiDiscount_Formatted As String
        Get
            Dim formatted As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_MultiDiscount", formatted) Then Return formatted
            ' If the hook declines, the amount is shown in current-culture currency format.
            Return String.Format("{0:c}", Term3InvoiceLineID_MultiDiscount)
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_MultiDiscount", labelText) Then Return labelText
            Return XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_MultiDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Grid
                            ' In grid mode a MultiDiscount of 0 hides the column, and any other
                            ' value shows it.
                            Return If(Term3InvoiceLineID_MultiDiscount = 0, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Discount is a Decimal column tied by its attribute to tblDLInvoiceLine.Discount.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term3InvoiceLineID_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                ' The lookup's value is returned directly, the same way as MultiDiscount above.
                Return Term3InvoiceLineID_DLInvoiceLineLK?.Discount
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_Discount_Formatted As String
        Get
            Dim formatted As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_Discount", formatted) Then Return formatted
            Return String.Format("{0:c}", Term3InvoiceLineID_Discount)
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_Discount_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_Discount", labelText) Then Return labelText
            ' The default caption is "Discount", the same as the DiscountDsc default above. A hook
            ' result or translation is what tells the two captions apart.
            Return XperiosLanguage.GetLanguageString("Discount", "Discount")
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Grid
                            ' For example, a discount of 0 hides the column in a grid, and 10.5
                            ' shows it.
                            Return If(Term3InvoiceLineID_Discount = 0, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DeliveryCharge is a Decimal column tied by its attribute to tblDLInvoiceLine.DeliveryCharge.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DeliveryCharge")>
    Public ReadOnly Property Term3InvoiceLineID_DeliveryCharge As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                ' The lookup's value is returned directly, without a 0D default.
                Return Term3InvoiceLineID_DLInvoiceLineLK?.DeliveryCharge
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_DeliveryCharge_Formatted As String
        Get
            Dim formatted As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_DeliveryCharge", formatted) Then Return formatted
            ' The fallback formats the charge as currency under the current culture, so 4.99 shows
            ' as $4.99 under en-US.
            Return String.Format("{0:c}", Term3InvoiceLineID_DeliveryCharge)
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_DeliveryCharge_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_DeliveryCharge", labelText) Then Return labelText
            Return XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Grid
                            ' In grid mode a DeliveryCharge of exactly 0 hides the column.
                            Return If(Term3InvoiceLineID_DeliveryCharge = 0, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' GoodsValue is a Decimal column tied by its attribute to tblDLInvoiceLine.GoodsValue.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term3InvoiceLineID_GoodsValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                ' The lookup's value is returned directly, without a 0D default.
                Return Term3InvoiceLineID_DLInvoiceLineLK?.GoodsValue
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_GoodsValue_Formatted As String
        Get
            Dim formatted As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_GoodsValue", formatted) Then Return formatted
            ' If the hook declines, the value is formatted as currency, so 1000 shows as $1,000.00
            ' under en-US.
            Return String.Format("{0:c}", Term3InvoiceLineID_GoodsValue)
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_GoodsValue_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_GoodsValue", labelText) Then Return labelText
            Return XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Grid
                            ' In grid mode a GoodsValue of 0 hides the column, and any non-zero
                            ' value shows it.
                            Return If(Term3InvoiceLineID_GoodsValue = 0, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VATValue is a Decimal column tied by its attribute to tblDLInvoiceLine.VATValue.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term3InvoiceLineID_VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                ' The lookup's value is returned directly, without a 0D default.
                Return Term3InvoiceLineID_DLInvoiceLineLK?.VATValue
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_VATValue_Formatted As String
        Get
            Dim formatted As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_VATValue", formatted) Then Return formatted
            Return String.Format("{0:c}", Term3InvoiceLineID_VATValue)
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_VATValue_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_VATValue", labelText) Then Return labelText
            ' The fallback caption is passed exactly as written, so with no hook result or
            ' translation the label reads VATValue.
            Return XperiosLanguage.GetLanguageString("VATValue", "VATValue")
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Grid
                            ' In grid mode a VAT value of exactly 0 hides the column.
                            Return If(Term3InvoiceLineID_VATValue = 0, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=1000 travels only in the attribute, and the getter does not enforce it.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=1000)>
    Public ReadOnly Property Term3InvoiceLineID_Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' In design mode the getter returns the placeholder text, and the lookup is not
                ' read.
                Return "(Narrative Value)"
            Else
                ' When the lookup is Nothing, the result is a Nothing string, which the grid test
                ' below treats the same as an empty narrative.
                Return Term3InvoiceLineID_DLInvoiceLineLK?.Narrative
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_Narrative_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_Narrative", labelText) Then Return labelText
            ' The default caption is the bare word "Narrative", the same as the language key.
            Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Grid
                            ' Because Visual Basic's = treats Nothing as equal to "", a missing
                            ' narrative and an empty one both hide the column in a grid.
                            Return If(Term3InvoiceLineID_Narrative = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LedgerCode is a non-nullable Guid, so unlike Remission and DiscountCodeID it cannot report
    ''' Nothing to its _Visible getter.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term3InvoiceLineID_LedgerCode As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a Guid parsed from a constant string, which skips the
                ' lookup.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The lookup's value is returned directly, without a default for a missing lookup.
                Return Term3InvoiceLineID_DLInvoiceLineLK?.LedgerCode
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_LedgerCode_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_LedgerCode", labelText) Then Return labelText
            Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_LedgerCode_Visible As Boolean
        Get
            ' The hook is still consulted first, so Hide and Show override the default here just
            ' as they do for the other columns.
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This inner Select has only Case Else, so with no override the column shows
                    ' in every view mode, grid included. LedgerCode is never hidden for being
                    ' empty.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ServiceType is a non-nullable Guid, read the same way as LedgerCode.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term3InvoiceLineID_ServiceType As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The lookup's value is returned directly, without a default for a missing lookup.
                Return Term3InvoiceLineID_DLInvoiceLineLK?.ServiceType
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_ServiceType_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_ServiceType", labelText) Then Return labelText
            Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with LedgerCode, the only inner branch is Case Else, so with no override
                    ' the column is visible in every view mode.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' SourceType is a Byte column tied by its attribute to tblDLInvoiceLine.SourceType.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term3InvoiceLineID_SourceType As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 0 for this Byte column, unlike the 1D returned by the
                ' Decimal columns.
                Return 0
            Else
                ' The lookup's value is returned directly, without a default for a missing lookup.
                Return Term3InvoiceLineID_DLInvoiceLineLK?.SourceType
            End If
        End Get
    End Property

End Class
