' Exposes the fields of the term 4 invoice line to the view as read-only values, each with a
' label, a visibility flag and, for money fields, display text. Every value is read through
' Term4InvoiceLineID_DLInvoiceLineLK with a null-conditional access; in designer mode a fixed
' sample value is returned instead. The label, formatted and visible getters each call a user hook
' first (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility) and use their own
' default only when the hook declines. The visibility defaults call the matching value property,
' so designer-mode and missing-lookup behaviour carry through to whether a field is shown.
Imports Tortenix.Xperios.Core

Partial Public Class HireViewModel

#Region "Term4"

#Region "Term4InvoiceLineID"

#Region "Term4InvoiceLineID_SubsidyTransLineID"

    ''' <summary>
    ''' The hook is keyed by the full prefixed name, so a user override can target this term 4 field
    ''' alone. The language lookup uses the bare column name, so its translation is shared with any
    ''' other label that asks for "SubsidyTransLineID".
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SubsidyTransLineID_Label As String
        Get
            Dim s As String = ""
            ' A False result means the hook supplied nothing, and the localized text with its
            ' English default is used. On True, whatever the hook left in s is returned, even if
            ' it is still the initial empty text.
            If UserGetLabelDsc("Term4InvoiceLineID_SubsidyTransLineID", s) = False Then
                s = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' The decision runs in three steps: an explicit Hide or Show from the user hook wins outright.
    ''' With Notspecified, only View mode hides an empty field, and every other mode shows it. For
    ''' example, Notspecified in View mode with no subsidy line ID gives False, while the same data
    ''' in any other mode gives True.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SubsidyTransLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SubsidyTransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only View mode hides a field that has no value. In the other modes the field
                    ' stays shown even when it is empty.
                    If Me.ViewMode = BaseViewModelEnums.ViewEnum.View Then
                        If Term4InvoiceLineID_SubsidyTransLineID.HasValue = False Then Return False
                        Return True
                    End If
                    Return True
            End Select
            ' Reached only when the hook returns a value outside the three handled cases, which
            ' then counts as hidden.
            Return False
        End Get
    End Property

#End Region

#Region "Term4InvoiceLineID_Bursary1"

    ''' <summary>
    ''' The attribute ties this property to table tblDLInvoiceLine and column Bursary1. The property
    ''' has no setter, so the value can only change through the lookup object it reads from.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1")> Public ReadOnly Property Term4InvoiceLineID_Bursary1 As Guid?
        Get
            ' Designer mode returns a fixed non-null Guid rather than touching the lookup. This
            ' makes HasValue True, so the Visible getter below shows the field on the design
            ' surface.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The ?. operator yields Nothing when the lookup object is absent. The Guid? then has
            ' no value, which the Visible getter treats the same as an empty column.
            Return Term4InvoiceLineID_DLInvoiceLineLK?.Bursary1
        End Get
    End Property

    ''' <summary>
    ''' Uses the same two-step lookup as the other labels: the user hook keyed
    ''' "Term4InvoiceLineID_Bursary1" first, then the "Bursary1" translation with "Bursary 1" as the
    ''' fallback text.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary1_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID_Bursary1", s) = False Then
                s = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' The empty test here calls Term4InvoiceLineID_Bursary1 again on each read. A missing lookup
    ''' or an unset column therefore hides the field in View mode when no user rule applies.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = BaseViewModelEnums.ViewEnum.View Then
                        ' HasValue is False both when the lookup object is missing and when its
                        ' Bursary1 is unset. Both cases hide the field.
                        If Term4InvoiceLineID_Bursary1.HasValue = False Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Term4InvoiceLineID_Bursary2"

    ''' <summary>
    ''' Mirrors Bursary1 but reads the Bursary2 column. It returns the same fixed Guid in designer
    ''' mode and Nothing when there is no lookup.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2")> Public ReadOnly Property Term4InvoiceLineID_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Term4InvoiceLineID_DLInvoiceLineLK?.Bursary2
        End Get
    End Property

    ''' <summary>
    ''' The bare language key "Bursary2" is shared. The prefixed hook key
    ''' "Term4InvoiceLineID_Bursary2" lets a user relabel just this term's field.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary2_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID_Bursary2", s) = False Then
                s = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Hide and Show from the user hook override everything. Under Notspecified, View mode hides
    ''' the field only when Term4InvoiceLineID_Bursary2 has no value.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = BaseViewModelEnums.ViewEnum.View Then
                        If Term4InvoiceLineID_Bursary2.HasValue = False Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Term4InvoiceLineID_Bursary1Amt"

    ''' <summary>
    ''' Returns a Decimal, so emptiness is judged by comparing with zero rather than by HasValue.
    ''' Designer mode returns 1, which is non-zero, so the field is both shown and formatted on the
    ''' design surface.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")> Public ReadOnly Property Term4InvoiceLineID_Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return Decimal.One
            ' Reads the amount from the same lookup object as the other term 4 fields. A change to
            ' that object changes every property in this file.
            Return Term4InvoiceLineID_DLInvoiceLineLK?.Bursary1Amt
        End Get
    End Property

    ''' <summary>
    ''' The user hook may supply the display text. Otherwise the "c" specifier formats the amount as
    ''' currency in the current culture. Under en-GB, 1234.5 becomes "£1,234.50", and the designer
    ''' value of 1 becomes "£1.00".
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary1Amt_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("Term4InvoiceLineID_Bursary1Amt", s) = False Then
                ' The value property is read again here, so the formatted text always reflects the
                ' current lookup rather than a cached amount.
                s = String.Format("{0:c}", Term4InvoiceLineID_Bursary1Amt)
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' The label key "Bursary1Amt" is separate from "Bursary1", so the amount and the bursary
    ''' reference can be translated differently.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary1Amt_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID_Bursary1Amt", s) = False Then
                s = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified in View mode, an amount of exactly zero hides the field.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = BaseViewModelEnums.ViewEnum.View Then
                        ' Only exact zero is tested. A value of -5 or 0.01 still shows, and so
                        ' does 0.00, which is hidden because Decimal equality ignores scale.
                        If Term4InvoiceLineID_Bursary1Amt = 0 Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Term4InvoiceLineID_Bursary2Amt"

    ''' <summary>
    ''' Same pattern as Bursary1Amt, for the Bursary2Amt column. It returns 1 in designer mode and
    ''' the lookup's value otherwise.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")> Public ReadOnly Property Term4InvoiceLineID_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return Decimal.One
            Return Term4InvoiceLineID_DLInvoiceLineLK?.Bursary2Amt
        End Get
    End Property

    ''' <summary>
    ''' For example, a Bursary2Amt of 250 under en-GB displays as "£250.00" unless the user hook
    ''' returns its own text.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary2Amt_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("Term4InvoiceLineID_Bursary2Amt", s) = False Then
                s = String.Format("{0:c}", Term4InvoiceLineID_Bursary2Amt)
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Falls back to "Bursary 2 Amt" when neither the user hook nor a translation for "Bursary2Amt"
    ''' supplies text.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary2Amt_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID_Bursary2Amt", s) = False Then
                s = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' An explicit Show keeps the field visible even when the amount is zero. Only Notspecified
    ''' with View mode applies the zero test.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = BaseViewModelEnums.ViewEnum.View Then
                        ' A zero amount hides the field in View mode. Any non-zero amount,
                        ' positive or negative, shows it.
                        If Term4InvoiceLineID_Bursary2Amt = 0 Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Term4InvoiceLineID_Remission"

    ''' <summary>
    ''' The Remission reference is a nullable Guid read from the lookup, so it follows the HasValue
    ''' rule for visibility rather than the zero rule.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Remission")> Public ReadOnly Property Term4InvoiceLineID_Remission As Guid?
        Get
            ' The fixed designer Guid is non-null, so the Remission field appears on the design
            ' surface.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Term4InvoiceLineID_DLInvoiceLineLK?.Remission
        End Get
    End Property

    ''' <summary>
    ''' In this region the language key and the fallback text are both "Remission".
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Remission_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID_Remission", s) = False Then
                s = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' In View mode, under Notspecified, the field is hidden when no remission reference is set or
    ''' the lookup is absent.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = BaseViewModelEnums.ViewEnum.View Then
                        If Term4InvoiceLineID_Remission.HasValue = False Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Term4InvoiceLineID_RemissionAmt"

    ''' <summary>
    ''' The remission amount follows the Decimal pattern: 1 in designer mode, otherwise the lookup's
    ''' RemissionAmt.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")> Public ReadOnly Property Term4InvoiceLineID_RemissionAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return Decimal.One
            Return Term4InvoiceLineID_DLInvoiceLineLK?.RemissionAmt
        End Get
    End Property

    ''' <summary>
    ''' Under en-GB, a RemissionAmt of 75.5 formats as "£75.50". The user hook can replace this text
    ''' for the prefixed key.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_RemissionAmt_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("Term4InvoiceLineID_RemissionAmt", s) = False Then
                s = String.Format("{0:c}", Term4InvoiceLineID_RemissionAmt)
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Uses the key "RemissionAmt" with "Remission Amt" as the English fallback.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_RemissionAmt_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID_RemissionAmt", s) = False Then
                s = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' The reference and the amount are hidden independently. In View mode a set Remission Guid
    ''' with a zero RemissionAmt shows the reference but hides the amount.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_RemissionAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = BaseViewModelEnums.ViewEnum.View Then
                        If Term4InvoiceLineID_RemissionAmt = 0 Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Term4InvoiceLineID_DiscountCodeID"

    ''' <summary>
    ''' The discount code reference is a nullable Guid from the lookup, so its visibility depends on
    ''' HasValue.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")> Public ReadOnly Property Term4InvoiceLineID_DiscountCodeID As Guid?
        Get
            ' Designer mode returns the fixed Guid, so HasValue is True and the field is shown.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Term4InvoiceLineID_DLInvoiceLineLK?.DiscountCodeID
        End Get
    End Property

    ''' <summary>
    ''' Uses the key "DiscountCodeID" with "Discount Code ID" as the English fallback.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeID_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID_DiscountCodeID", s) = False Then
                s = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Follows the same Hide, Show, Notspecified order as the other fields. Only the View-mode
    ''' empty test depends on this field's value.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = BaseViewModelEnums.ViewEnum.View Then
                        If Term4InvoiceLineID_DiscountCodeID.HasValue = False Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Term4InvoiceLineID_DiscountCodeAmt"

    ''' <summary>
    ''' The amount tied to the discount code is a Decimal, so the zero rule governs its visibility.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")> Public ReadOnly Property Term4InvoiceLineID_DiscountCodeAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return Decimal.One
            Return Term4InvoiceLineID_DLInvoiceLineLK?.DiscountCodeAmt
        End Get
    End Property

    ''' <summary>
    ''' For example, a DiscountCodeAmt of 10 under en-GB displays as "£10.00". A negative amount
    ''' keeps its sign in the currency text.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeAmt_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("Term4InvoiceLineID_DiscountCodeAmt", s) = False Then
                s = String.Format("{0:c}", Term4InvoiceLineID_DiscountCodeAmt)
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Uses the key "DiscountCodeAmt" with "Discount Code Amt" as the fallback text.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID_DiscountCodeAmt", s) = False Then
                s = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified, View mode hides this field when DiscountCodeAmt is exactly zero.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = BaseViewModelEnums.ViewEnum.View Then
                        If Term4InvoiceLineID_DiscountCodeAmt = 0 Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Term4InvoiceLineID_DiscountDsc"

    ''' <summary>
    ''' This is a text field. The attribute records a MaxLength of 255, but this getter does not
    ''' enforce that limit because it only returns the stored text.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)> Public ReadOnly Property Term4InvoiceLineID_DiscountDsc As String
        Get
            ' In designer mode a fixed non-empty text is returned, so the field shows on the
            ' design surface.
            If Bootstrapper.IsDesignMode = True Then Return "(DiscountDsc Value)"
            ' A missing lookup object makes this Nothing rather than raising an error.
            Return Term4InvoiceLineID_DLInvoiceLineLK?.DiscountDsc
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_DiscountDsc_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID_DiscountDsc", s) = False Then
                ' The fallback text "Discount" is the same as the Discount amount label further
                ' down, but the language keys differ, so the two can still be translated apart.
                s = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Text fields use an equality test against "" in View mode, rather than HasValue or zero.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = BaseViewModelEnums.ViewEnum.View Then
                        ' In Visual Basic, comparing a Nothing string with "" gives True, so a
                        ' missing lookup and an empty description both hide the field. Text of a
                        ' single space is not equal to "" and stays visible.
                        If Term4InvoiceLineID_DiscountDsc = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Term4InvoiceLineID_SiblingDiscount"

    ''' <summary>
    ''' The sibling discount is a Decimal read from the lookup. In designer mode it is 1, so the
    ''' field shows.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")> Public ReadOnly Property Term4InvoiceLineID_SiblingDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return Decimal.One
            Return Term4InvoiceLineID_DLInvoiceLineLK?.SiblingDiscount
        End Get
    End Property

    ''' <summary>
    ''' Under en-GB, a SiblingDiscount of 12.345 displays as "£12.35" because the "c" format rounds
    ''' to the currency's decimal places, while the stored value stays unrounded.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscount_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("Term4InvoiceLineID_SiblingDiscount", s) = False Then
                s = String.Format("{0:c}", Term4InvoiceLineID_SiblingDiscount)
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Uses the key "SiblingDiscount" with "Sibling Discount" as the fallback text.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID_SiblingDiscount", s) = False Then
                s = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified, View mode hides the field when the sibling discount is exactly zero.
    ''' Other modes show it regardless of the amount.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = BaseViewModelEnums.ViewEnum.View Then
                        If Term4InvoiceLineID_SiblingDiscount = 0 Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Term4InvoiceLineID_MultiDiscount"

    ''' <summary>
    ''' The multi discount amount follows the same Decimal pattern as the other money fields in this
    ''' file.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")> Public ReadOnly Property Term4InvoiceLineID_MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return Decimal.One
            Return Term4InvoiceLineID_DLInvoiceLineLK?.MultiDiscount
        End Get
    End Property

    ''' <summary>
    ''' The user hook can supply the display text for the prefixed key. Otherwise the amount is
    ''' formatted as currency in the current culture.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscount_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("Term4InvoiceLineID_MultiDiscount", s) = False Then
                s = String.Format("{0:c}", Term4InvoiceLineID_MultiDiscount)
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Uses the key "MultiDiscount" with "Multi Discount" as the fallback text.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID_MultiDiscount", s) = False Then
                s = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' The zero test applies only when the hook returns Notspecified and the view is in View mode.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = BaseViewModelEnums.ViewEnum.View Then
                        If Term4InvoiceLineID_MultiDiscount = 0 Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Term4InvoiceLineID_Discount"

    ''' <summary>
    ''' This Discount amount is separate from SiblingDiscount, MultiDiscount and DiscountCodeAmt.
    ''' Each one is read directly from its own column, and nothing here combines them.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")> Public ReadOnly Property Term4InvoiceLineID_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return Decimal.One
            Return Term4InvoiceLineID_DLInvoiceLineLK?.Discount
        End Get
    End Property

    ''' <summary>
    ''' For example, a Discount of 0 under en-GB formats as "£0.00". In View mode the Visible getter
    ''' hides the field anyway unless a user rule shows it.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Discount_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("Term4InvoiceLineID_Discount", s) = False Then
                s = String.Format("{0:c}", Term4InvoiceLineID_Discount)
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' The language key and the fallback text are both "Discount".
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Discount_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID_Discount", s) = False Then
                s = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' An explicit Show from the user hook keeps the field visible even at zero. Under Notspecified
    ''' in View mode, zero hides it.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = BaseViewModelEnums.ViewEnum.View Then
                        If Term4InvoiceLineID_Discount = 0 Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Term4InvoiceLineID_DeliveryCharge"

    ''' <summary>
    ''' The delivery charge is a Decimal read from the lookup, with 1 returned in designer mode.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DeliveryCharge")> Public ReadOnly Property Term4InvoiceLineID_DeliveryCharge As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return Decimal.One
            Return Term4InvoiceLineID_DLInvoiceLineLK?.DeliveryCharge
        End Get
    End Property

    ''' <summary>
    ''' Under en-GB, a DeliveryCharge of 4.99 displays as "£4.99" unless the user hook supplies
    ''' other text.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_DeliveryCharge_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("Term4InvoiceLineID_DeliveryCharge", s) = False Then
                s = String.Format("{0:c}", Term4InvoiceLineID_DeliveryCharge)
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Uses the key "DeliveryCharge" with "Delivery Charge" as the fallback text.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_DeliveryCharge_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID_DeliveryCharge", s) = False Then
                s = XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' In View mode, under Notspecified, the field is hidden when there is no delivery charge
    ''' (exactly zero).
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = BaseViewModelEnums.ViewEnum.View Then
                        If Term4InvoiceLineID_DeliveryCharge = 0 Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Term4InvoiceLineID_GoodsValue"

    ''' <summary>
    ''' The goods value is read as stored. It is not derived here from the discounts, charges or VAT
    ''' in this file.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "GoodsValue")> Public ReadOnly Property Term4InvoiceLineID_GoodsValue As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return Decimal.One
            Return Term4InvoiceLineID_DLInvoiceLineLK?.GoodsValue
        End Get
    End Property

    ''' <summary>
    ''' For example, a GoodsValue of 1500 under en-GB formats as "£1,500.00", with a group separator
    ''' added by the current culture.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_GoodsValue_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("Term4InvoiceLineID_GoodsValue", s) = False Then
                s = String.Format("{0:c}", Term4InvoiceLineID_GoodsValue)
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Uses the key "GoodsValue" with "Goods Value" as the fallback text.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_GoodsValue_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID_GoodsValue", s) = False Then
                s = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Same visibility order as the other amounts. A zero goods value is hidden only in View mode
    ''' when the hook gives no rule.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = BaseViewModelEnums.ViewEnum.View Then
                        If Term4InvoiceLineID_GoodsValue = 0 Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Term4InvoiceLineID_VATValue"

    ''' <summary>
    ''' The VAT value is read directly from the lookup and is not computed from the goods value
    ''' here.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATValue")> Public ReadOnly Property Term4InvoiceLineID_VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return Decimal.One
            Return Term4InvoiceLineID_DLInvoiceLineLK?.VATValue
        End Get
    End Property

    ''' <summary>
    ''' Under en-GB, a VATValue of 300 displays as "£300.00" unless the hook overrides it.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_VATValue_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("Term4InvoiceLineID_VATValue", s) = False Then
                s = String.Format("{0:c}", Term4InvoiceLineID_VATValue)
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' The fallback text "VATValue" has no space, unlike the other labels in this file, so an
    ''' untranslated label shows exactly that text.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_VATValue_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID_VATValue", s) = False Then
                s = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified, View mode hides the field when VATValue is exactly zero.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = BaseViewModelEnums.ViewEnum.View Then
                        If Term4InvoiceLineID_VATValue = 0 Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Term4InvoiceLineID_Narrative"

    ''' <summary>
    ''' The narrative is free text. The attribute records a MaxLength of 1000, which this read-only
    ''' getter does not check.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=1000)> Public ReadOnly Property Term4InvoiceLineID_Narrative As String
        Get
            ' Designer mode returns fixed non-empty text, so the field is visible on the design
            ' surface.
            If Bootstrapper.IsDesignMode = True Then Return "(Narrative Value)"
            Return Term4InvoiceLineID_DLInvoiceLineLK?.Narrative
        End Get
    End Property

    ''' <summary>
    ''' The language key and the fallback text are both "Narrative".
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Narrative_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID_Narrative", s) = False Then
                s = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Text visibility follows the same order: a user Hide or Show first, then the View-mode empty
    ''' test under Notspecified.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = BaseViewModelEnums.ViewEnum.View Then
                        ' A Nothing narrative, such as when the lookup is missing, compares equal
                        ' to "" in Visual Basic, so it is hidden just like empty text.
                        If Term4InvoiceLineID_Narrative = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#End Region

End Class
