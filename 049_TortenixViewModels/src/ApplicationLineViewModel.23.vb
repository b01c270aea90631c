' Exposes columns of a related invoice-line lookup record as read-only properties on this
' application-line view model, for display only. Each column gets a value property and a label
' property, most get a visibility property, and numeric and date columns also get a formatted-text
' property. Every value getter reads the lookup through InvoiceLineTransID_DLInvoiceLineLK, and
' the formatted and visibility getters call that value getter, so all of them follow whatever
' record the lookup currently holds. Hooks named User... are asked first and win whenever they
' report success. No state is stored here, and in design mode fixed sample values stand in for the
' lookup.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.ViewModels
Imports System.ComponentModel.DataAnnotations

Partial Public Class ApplicationLineViewModel
    Inherits ListModifyItemBaseViewModel

#Region "(Start of) Related Database LK Field To Merge"

    ''' <summary>
    ''' The attribute ties the property to table tblDLInvoiceLine and one of its columns. Every
    ''' group below repeats the same shape: a value, then its formatted text, its label and its
    ''' visibility.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property InvoiceLineTransID_Bursary1Amt As Decimal
        Get
            ' The design-mode branch returns a fixed sample of 1 and never touches the lookup, so
            ' a designer can render the field with no loaded record.
            If Bootstrapper.isDesignMode = True Then
                Return 1
            Else
                ' The lookup is read once into a local so that the null test and the member read
                ' use the same object, even if the property would return a different one on a
                ' second read.
                Dim line As LKDLInvoiceLineViewModel = InvoiceLineTransID_DLInvoiceLineLK
                If line Is Nothing Then
                    ' In a function typed Decimal, VB converts Nothing to 0. A missing lookup
                    ' therefore reads as 0, which looks the same as a stored zero to the formatted
                    ' and visibility getters.
                    Return Nothing
                Else
                    Return line.Bursary1Amt
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Gets display text for the amount, preferring a user-supplied format and otherwise falling
    ''' back to currency text.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_Bursary1Amt_Formatted As String
        Get
            Dim v As String = ""
            ' When the hook reports True, the value it left in v is returned unchanged. Only a
            ' False result leads to the default formatting.
            If UserGetFormattedValue("InvoiceLineTransID_Bursary1Amt", v) = False Then
                ' "{0:c}" with no format provider uses the current culture. For example, 1234.5
                ' under en-GB gives "£1,234.50", and a missing lookup (0) gives "£0.00".
                v = String.Format("{0:c}", InvoiceLineTransID_Bursary1Amt)
            End If
            Return v
        End Get
    End Property
    ''' <summary>
    ''' Gets the caption, preferring a user-supplied label and otherwise falling back to shared text
    ''' looked up by the column name, with a spaced default.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_Bursary1Amt_Label As String
        Get
            Dim v As String = ""
            ' The hook is keyed by the full property name, while the fallback below passes only
            ' the bare column name and its default text.
            If UserGetLabelDsc("InvoiceLineTransID_Bursary1Amt", v) = False Then
                v = EnsembleViewModel.GetTextString("Bursary1Amt", "Bursary 1Amt")
            End If
            Return v
        End Get
    End Property
    ''' <summary>
    ''' Decides whether the field is shown, from a numeric code returned by UserCodeCheckVisibility
    ''' and, for code 2, from ViewMode and the current value.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_Bursary1Amt_Visible As Boolean
        Get

            ' Code 0 hides the field, code 1 always shows it, and code 2 makes the result depend
            ' on ViewMode.
            Select Case UserCodeCheckVisibility("InvoiceLineTransID_Bursary1Amt")

                Case 0
                    'Do not show
                    Return False
                Case 1
                    Return True
                Case 2
                    ' With code 2 and ViewMode 0, zero amounts are hidden. For example, 12.50 is
                    ' shown, while 0 is hidden, and so is a missing lookup because it also reads
                    ' as 0. Any other ViewMode shows the field whatever its value.
                    If ViewMode = 0 Then
                        If InvoiceLineTransID_Bursary1Amt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            ' Reached only when the code is not 0, 1 or 2, so an unrecognised code hides the
            ' field.
            Return False

        End Get
    End Property

    ''' <summary>
    ''' Second bursary amount: same pattern as the first, reading Bursary2Amt from the lookup and
    ''' returning 1 in design mode.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property InvoiceLineTransID_Bursary2Amt As Decimal
        Get
            If Bootstrapper.isDesignMode = True Then
                Return 1
            Else
                Dim line As LKDLInvoiceLineViewModel = InvoiceLineTransID_DLInvoiceLineLK
                If line Is Nothing Then
                    ' As with the other Decimal getters, Nothing becomes 0 here, so a missing
                    ' lookup and a zero amount behave the same downstream.
                    Return Nothing
                Else
                    Return line.Bursary2Amt
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_Bursary2Amt_Formatted As String
        Get
            Dim v As String = ""
            If UserGetFormattedValue("InvoiceLineTransID_Bursary2Amt", v) = False Then
                ' Default currency text uses the current culture, the same as every other amount
                ' in this region.
                v = String.Format("{0:c}", InvoiceLineTransID_Bursary2Amt)
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_Bursary2Amt_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("InvoiceLineTransID_Bursary2Amt", v) = False Then
                v = EnsembleViewModel.GetTextString("Bursary2Amt", "Bursary 2Amt")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_Bursary2Amt_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceLineTransID_Bursary2Amt")

                Case 0
                    'Do not show
                    Return False
                Case 1
                    Return True
                Case 2
                    ' A zero or missing second bursary amount is hidden in ViewMode 0 but shown in
                    ' every other mode.
                    If ViewMode = 0 Then
                        If InvoiceLineTransID_Bursary2Amt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Remission is a nullable Guid, so a missing lookup really yields null here rather than a
    ''' default value. That lets the visibility check below tell "no lookup" apart from a set value.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property InvoiceLineTransID_Remission As System.Guid?
        Get
            If Bootstrapper.isDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim line As LKDLInvoiceLineViewModel = InvoiceLineTransID_DLInvoiceLineLK
                If line Is Nothing Then
                    ' Unlike the Decimal getters, Nothing stays null in a Guid? function.
                    Return Nothing
                Else
                    Return line.Remission
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' No formatted property is produced for Guid columns; only the label and visibility accompany
    ''' the value.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_Remission_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("InvoiceLineTransID_Remission", v) = False Then
                v = EnsembleViewModel.GetTextString("Remission", "Remission")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_Remission_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceLineTransID_Remission")

                Case 0
                    'Do not show
                    Return False
                Case 1
                    Return True
                Case 2
                    If ViewMode = 0 Then
                        ' For a nullable column the emptiness test is Is Nothing instead of a
                        ' comparison with 0. With code 2 in ViewMode 0, the field is hidden when
                        ' the lookup is missing or its Remission is null.
                        If InvoiceLineTransID_Remission Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Remission amount, following the Decimal pattern: 1 in design mode, the lookup's RemissionAmt
    ''' otherwise, and 0 when the lookup is missing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property InvoiceLineTransID_RemissionAmt As Decimal
        Get
            If Bootstrapper.isDesignMode = True Then
                Return 1
            Else
                Dim line As LKDLInvoiceLineViewModel = InvoiceLineTransID_DLInvoiceLineLK
                If line Is Nothing Then
                    Return Nothing
                Else
                    Return line.RemissionAmt
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_RemissionAmt_Formatted As String
        Get
            Dim v As String = ""
            If UserGetFormattedValue("InvoiceLineTransID_RemissionAmt", v) = False Then
                ' With no user format, an amount such as 75 under en-GB is shown as "£75.00".
                v = String.Format("{0:c}", InvoiceLineTransID_RemissionAmt)
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_RemissionAmt_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("InvoiceLineTransID_RemissionAmt", v) = False Then
                v = EnsembleViewModel.GetTextString("RemissionAmt", "Remission Amt")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_RemissionAmt_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceLineTransID_RemissionAmt")

                Case 0
                    'Do not show
                    Return False
                Case 1
                    Return True
                Case 2
                    If ViewMode = 0 Then
                        ' Only an exact zero hides the field. A negative amount such as -10 is
                        ' nonzero and stays visible in ViewMode 0.
                        If InvoiceLineTransID_RemissionAmt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' DiscountCodeID is a nullable Guid and follows the same null-preserving pattern as Remission.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property InvoiceLineTransID_DiscountCodeID As System.Guid?
        Get
            If Bootstrapper.isDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim line As LKDLInvoiceLineViewModel = InvoiceLineTransID_DLInvoiceLineLK
                If line Is Nothing Then
                    Return Nothing
                Else
                    Return line.DiscountCodeID
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_DiscountCodeID_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("InvoiceLineTransID_DiscountCodeID", v) = False Then
                v = EnsembleViewModel.GetTextString("DiscountCodeID", "Discount Code ID")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_DiscountCodeID_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceLineTransID_DiscountCodeID")

                Case 0
                    'Do not show
                    Return False
                Case 1
                    Return True
                Case 2
                    If ViewMode = 0 Then
                        ' Hidden in ViewMode 0 under code 2 when no discount code is set or the
                        ' lookup is missing.
                        If InvoiceLineTransID_DiscountCodeID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Discount code amount, following the Decimal pattern, where a missing lookup reads as 0.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property InvoiceLineTransID_DiscountCodeAmt As Decimal
        Get
            If Bootstrapper.isDesignMode = True Then
                Return 1
            Else
                Dim line As LKDLInvoiceLineViewModel = InvoiceLineTransID_DLInvoiceLineLK
                If line Is Nothing Then
                    Return Nothing
                Else
                    Return line.DiscountCodeAmt
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_DiscountCodeAmt_Formatted As String
        Get
            Dim v As String = ""
            If UserGetFormattedValue("InvoiceLineTransID_DiscountCodeAmt", v) = False Then
                ' Currency text comes from the current culture unless the user hook supplies its
                ' own text.
                v = String.Format("{0:c}", InvoiceLineTransID_DiscountCodeAmt)
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_DiscountCodeAmt_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("InvoiceLineTransID_DiscountCodeAmt", v) = False Then
                v = EnsembleViewModel.GetTextString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_DiscountCodeAmt_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceLineTransID_DiscountCodeAmt")

                Case 0
                    'Do not show
                    Return False
                Case 1
                    Return True
                Case 2
                    If ViewMode = 0 Then
                        ' A zero discount-code amount is hidden only when the code is 2 and
                        ' ViewMode is 0.
                        If InvoiceLineTransID_DiscountCodeAmt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' A text column limited to 255 characters by the attribute. The design-mode sample text shows
    ''' which column a control is bound to.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property InvoiceLineTransID_DiscountDsc As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(DiscountDsc Value)"
            Else
                ' The null-conditional ?. returns Nothing when the lookup is missing, so no
                ' explicit null branch is needed for reference-type columns.
                Return InvoiceLineTransID_DLInvoiceLineLK?.DiscountDsc
            End If
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_DiscountDsc_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("InvoiceLineTransID_DiscountDsc", v) = False Then
                ' The default caption here is "Discount", not the spaced column name used for most
                ' other fields.
                v = EnsembleViewModel.GetTextString("DiscountDsc", "Discount")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_DiscountDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceLineTransID_DiscountDsc")

                Case 0
                    'Do not show
                    Return False
                Case 1
                    Return True
                Case 2
                    If ViewMode = 0 Then
                        ' In VB, string = "" is True for Nothing as well as for the empty string.
                        ' A missing lookup, a null description and an empty description are
                        ' therefore all hidden in ViewMode 0.
                        If InvoiceLineTransID_DiscountDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Discount value, following the Decimal pattern with 0 for a missing lookup.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property InvoiceLineTransID_Discount As Decimal
        Get
            If Bootstrapper.isDesignMode = True Then
                Return 1
            Else
                Dim line As LKDLInvoiceLineViewModel = InvoiceLineTransID_DLInvoiceLineLK
                If line Is Nothing Then
                    Return Nothing
                Else
                    Return line.Discount
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_Discount_Formatted As String
        Get
            Dim v As String = ""
            If UserGetFormattedValue("InvoiceLineTransID_Discount", v) = False Then
                ' For example, 5 under en-GB gives "£5.00" when no user format is supplied.
                v = String.Format("{0:c}", InvoiceLineTransID_Discount)
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_Discount_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("InvoiceLineTransID_Discount", v) = False Then
                v = EnsembleViewModel.GetTextString("Discount", "Discount")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_Discount_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceLineTransID_Discount")

                Case 0
                    'Do not show
                    Return False
                Case 1
                    Return True
                Case 2
                    If ViewMode = 0 Then
                        ' With code 2 in ViewMode 0, a zero discount is hidden. In other modes it
                        ' is shown even when zero.
                        If InvoiceLineTransID_Discount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Goods value of the invoice line, following the Decimal pattern.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property InvoiceLineTransID_GoodsValue As Decimal
        Get
            If Bootstrapper.isDesignMode = True Then
                Return 1
            Else
                Dim line As LKDLInvoiceLineViewModel = InvoiceLineTransID_DLInvoiceLineLK
                If line Is Nothing Then
                    Return Nothing
                Else
                    Return line.GoodsValue
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_GoodsValue_Formatted As String
        Get
            Dim v As String = ""
            If UserGetFormattedValue("InvoiceLineTransID_GoodsValue", v) = False Then
                ' Default text is current-culture currency, so the symbol and separators change
                ' with the thread culture.
                v = String.Format("{0:c}", InvoiceLineTransID_GoodsValue)
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_GoodsValue_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("InvoiceLineTransID_GoodsValue", v) = False Then
                v = EnsembleViewModel.GetTextString("GoodsValue", "Goods Value")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_GoodsValue_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceLineTransID_GoodsValue")

                Case 0
                    'Do not show
                    Return False
                Case 1
                    Return True
                Case 2
                    If ViewMode = 0 Then
                        ' A zero or missing goods value is hidden under code 2 in ViewMode 0.
                        If InvoiceLineTransID_GoodsValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' VAT value of the invoice line, following the Decimal pattern with 0 for a missing lookup.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property InvoiceLineTransID_VATValue As Decimal
        Get
            If Bootstrapper.isDesignMode = True Then
                Return 1
            Else
                Dim line As LKDLInvoiceLineViewModel = InvoiceLineTransID_DLInvoiceLineLK
                If line Is Nothing Then
                    Return Nothing
                Else
                    Return line.VATValue
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_VATValue_Formatted As String
        Get
            Dim v As String = ""
            If UserGetFormattedValue("InvoiceLineTransID_VATValue", v) = False Then
                ' For example, 20 under en-GB gives "£20.00" when the hook does not supply text.
                v = String.Format("{0:c}", InvoiceLineTransID_VATValue)
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_VATValue_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("InvoiceLineTransID_VATValue", v) = False Then
                v = EnsembleViewModel.GetTextString("VATValue", "VATValue")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_VATValue_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceLineTransID_VATValue")

                Case 0
                    'Do not show
                    Return False
                Case 1
                    Return True
                Case 2
                    If ViewMode = 0 Then
                        ' A zero VAT value, including one caused by a missing lookup, is hidden
                        ' under code 2 in ViewMode 0.
                        If InvoiceLineTransID_VATValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Narrative text, limited to 255 characters by the attribute, read through ?. so a missing
    ''' lookup yields Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=255)>
    Public ReadOnly Property InvoiceLineTransID_Narrative As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(Narrative Value)"
            Else
                Return InvoiceLineTransID_DLInvoiceLineLK?.Narrative
            End If
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_Narrative_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("InvoiceLineTransID_Narrative", v) = False Then
                v = EnsembleViewModel.GetTextString("Narrative", "Narrative")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_Narrative_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceLineTransID_Narrative")

                Case 0
                    'Do not show
                    Return False
                Case 1
                    Return True
                Case 2
                    If ViewMode = 0 Then
                        ' Because VB's = treats Nothing as "", a null narrative is hidden just
                        ' like an empty one.
                        If InvoiceLineTransID_Narrative = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' LedgerCode is a non-nullable Guid, so Return Nothing yields the Guid default value rather
    ''' than null. A missing lookup cannot be told apart from that value by this getter.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property InvoiceLineTransID_LedgerCode As System.Guid
        Get
            If Bootstrapper.isDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim line As LKDLInvoiceLineViewModel = InvoiceLineTransID_DLInvoiceLineLK
                If line Is Nothing Then
                    ' Nothing here becomes the Guid default value, because the return type is not
                    ' nullable.
                    Return Nothing
                Else
                    Return line.LedgerCode
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_LedgerCode_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("InvoiceLineTransID_LedgerCode", v) = False Then
                v = EnsembleViewModel.GetTextString("LedgerCode", "Ledger Code")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_LedgerCode_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceLineTransID_LedgerCode")

                Case 0
                    'Do not show
                    Return False
                Case 1
                    Return True
                Case 2
                    ' Both branches return True, so code 2 behaves like code 1. A non-nullable
                    ' Guid has no empty test here, and the field is never hidden by its value.
                    If ViewMode = 0 Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' CreatedBy is also a non-nullable Guid and follows the same default-value behaviour as
    ''' LedgerCode when the lookup is missing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "CreatedBy")>
    Public ReadOnly Property InvoiceLineTransID_CreatedBy As System.Guid
        Get
            If Bootstrapper.isDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim line As LKDLInvoiceLineViewModel = InvoiceLineTransID_DLInvoiceLineLK
                If line Is Nothing Then
                    Return Nothing
                Else
                    Return line.CreatedBy
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_CreatedBy_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("InvoiceLineTransID_CreatedBy", v) = False Then
                v = EnsembleViewModel.GetTextString("CreatedBy", "Created By")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_CreatedBy_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceLineTransID_CreatedBy")

                Case 0
                    'Do not show
                    Return False
                Case 1
                    Return True
                Case 2
                    ' As with LedgerCode, code 2 always shows the field in every view mode.
                    If ViewMode = 0 Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' A nullable date, so a missing lookup or an unset date yields null.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "AuthorisedDate")>
    Public ReadOnly Property InvoiceLineTransID_AuthorisedDate As Date?
        Get
            If Bootstrapper.isDesignMode = True Then
                ' The design-mode sample is a string literal that VB converts implicitly to Date
                ' for the Date? return type.
                Return "01-Jan-2000"
            Else
                Dim line As LKDLInvoiceLineViewModel = InvoiceLineTransID_DLInvoiceLineLK
                If line Is Nothing Then
                    Return Nothing
                Else
                    Return line.AuthorisedDate
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns "" when there is no date, otherwise a short day-month-year text, unless the user
    ''' hook supplies text first.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_AuthorisedDate_Formatted As String
        Get
            Dim v As String = ""
            If UserGetFormattedValue("InvoiceLineTransID_AuthorisedDate", v) = False Then
                ' The null check keeps the default text empty instead of formatting a missing
                ' date.
                If InvoiceLineTransID_AuthorisedDate IsNot Nothing Then
                    ' The format gives a two-digit day, the abbreviated month name and a two-digit
                    ' year. The month name follows CurrentUICulture, unlike the amounts, which use
                    ' the current culture.
                    v = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InvoiceLineTransID_AuthorisedDate)
                End If
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_AuthorisedDate_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("InvoiceLineTransID_AuthorisedDate", v) = False Then
                v = EnsembleViewModel.GetTextString("AuthorisedDate", "Authorised Date")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_AuthorisedDate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceLineTransID_AuthorisedDate")

                Case 0
                    'Do not show
                    Return False
                Case 1
                    Return True
                Case 2
                    If ViewMode = 0 Then
                        ' Under code 2 in ViewMode 0, the field is hidden when no authorisation
                        ' date is set.
                        If InvoiceLineTransID_AuthorisedDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid, so null means either no lookup or no authoriser recorded.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "AuthorisedBy")>
    Public ReadOnly Property InvoiceLineTransID_AuthorisedBy As System.Guid?
        Get
            If Bootstrapper.isDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim line As LKDLInvoiceLineViewModel = InvoiceLineTransID_DLInvoiceLineLK
                If line Is Nothing Then
                    Return Nothing
                Else
                    Return line.AuthorisedBy
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_AuthorisedBy_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("InvoiceLineTransID_AuthorisedBy", v) = False Then
                v = EnsembleViewModel.GetTextString("AuthorisedBy", "Authorised By")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_AuthorisedBy_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceLineTransID_AuthorisedBy")

                Case 0
                    'Do not show
                    Return False
                Case 1
                    Return True
                Case 2
                    If ViewMode = 0 Then
                        ' Hidden under code 2 in ViewMode 0 when AuthorisedBy is null.
                        If InvoiceLineTransID_AuthorisedBy Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' A text column with a longer 1000-character limit. It is read through ?., so a missing lookup
    ''' gives Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "AdjReason", MaxLength:=1000)>
    Public ReadOnly Property InvoiceLineTransID_AdjReason As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(AdjReason Value)"
            Else
                Return InvoiceLineTransID_DLInvoiceLineLK?.AdjReason
            End If
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_AdjReason_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("InvoiceLineTransID_AdjReason", v) = False Then
                v = EnsembleViewModel.GetTextString("AdjReason", "Adj Reason")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_AdjReason_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceLineTransID_AdjReason")

                Case 0
                    'Do not show
                    Return False
                Case 1
                    Return True
                Case 2
                    If ViewMode = 0 Then
                        ' Nothing and "" both compare equal to "" in VB, so a missing or blank
                        ' adjustment reason is hidden in ViewMode 0.
                        If InvoiceLineTransID_AdjReason = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' A Byte column. A missing lookup returns an explicit 0, the same value Nothing would produce
    ''' for Byte, and design mode returns 1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property InvoiceLineTransID_SourceType As Byte
        Get
            If Bootstrapper.isDesignMode = True Then
                Return 1
            Else
                Dim line As LKDLInvoiceLineViewModel = InvoiceLineTransID_DLInvoiceLineLK
                If line Is Nothing Then
                    ' A SourceType of 0 is therefore ambiguous between "no lookup" and a stored 0.
                    Return 0
                Else
                    Return line.SourceType
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_SourceType_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("InvoiceLineTransID_SourceType", v) = False Then
                v = EnsembleViewModel.GetTextString("SourceType", "Source Type")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property InvoiceLineTransID_SourceType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceLineTransID_SourceType")

                Case 0
                    'Do not show
                    Return False
                Case 1
                    Return True
                Case 2
                    ' Code 2 always shows SourceType, since no emptiness test is applied to this
                    ' Byte value.
                    If ViewMode = 0 Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid, so a missing lookup yields null rather than a default value.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property InvoiceLineTransID_SourceID As System.Guid?
        Get
            If Bootstrapper.isDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim line As LKDLInvoiceLineViewModel = InvoiceLineTransID_DLInvoiceLineLK
                If line Is Nothing Then
                    Return Nothing
                Else
                    Return line.SourceID
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' The caption comes from the user hook when it reports True, otherwise from shared text keyed
    ''' "SourceID" with the default "Source ID".
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_SourceID_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("InvoiceLineTransID_SourceID", v) = False Then
                v = EnsembleViewModel.GetTextString("SourceID", "Source ID")
            End If
            Return v
        End Get
    End Property

#End Region 'Related Database LK Field To Merge

End Class
