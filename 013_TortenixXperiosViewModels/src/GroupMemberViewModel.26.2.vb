' Exposes read-only, display-ready views of the fields on the invoice line reached through
' Term3InvoiceLineID_DLInvoiceLineLK, with one region per column. Each column gets a value
' property, a label, and usually a visibility flag; amounts and the sibling code also get a
' formatted string. Value getters return fixed sample values in design mode. Otherwise they read
' through the lookup with null propagation, and numeric columns fall back to zero. The label,
' formatted and visibility getters first consult the UserGetLabelDsc, UserGetFormattedValue and
' UserCodeCheckVisibility hooks, keyed by property name. Only when a hook declines do they fall
' back to the language table, default formatting, or an empty-value rule that applies in
' MasterView.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

#Region " Term3InvoiceLineID "
#Region " Term3InvoiceLineID_Bursary1 - column "
    ''' <summary>
    ''' The VSEditor attribute pairs this property with the tblDLInvoiceLine column Bursary1. The
    ''' getter recomputes from the lookup on every read, so nothing is cached here and there is
    ''' nothing to invalidate.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property Term3InvoiceLineID_Bursary1 As Guid?
        Get
            ' In design mode no lookup is loaded, so a fixed Guid is returned instead. Because
            ' that value has HasValue True, the EditorDecides rule in the visibility property
            ' shows the field in MasterView while designing.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("{00000000-0000-0000-0000-000000000000}")
            End If
            ' The ?. operator yields Nothing when the lookup row is absent. The result is then a
            ' Guid? without a value, which the visibility rule treats the same as an empty column.
            Return Term3InvoiceLineID_DLInvoiceLineLK?.Bursary1
        End Get
    End Property
    ''' <summary>
    ''' Property: Label
    ''' Column:[Bursary1]
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Bursary1_Label As String
        Get
            ' The label starts empty and is only returned as it stands after UserGetLabelDsc when
            ' that hook reports True, meaning a user-defined label took precedence.
            Dim lngStr As String = ""
            If Me.UserGetLabelDsc(NameOf(Term3InvoiceLineID_Bursary1), lngStr) = False Then
                ' Fallback path: the language table is looked up by the column key "Bursary1", and
                ' the second argument is the text used when no translation exists.
                lngStr = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return lngStr
        End Get
    End Property
    ''' <summary>
    ''' Three-way rule. Hidden and Visible from the hook win outright. EditorDecides shows the field
    ''' in every view except MasterView, where it is shown only if a Guid is present. For example,
    ''' EditorDecides in MasterView with no lookup row gives HasValue False, so the field is hidden.
    ''' Any other enum value falls to Case Else and hides it.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term3InvoiceLineID_Bursary1))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.EditorDecides
                    ' The empty-value check runs only in MasterView, so detail-style views keep
                    ' the field visible even when it holds nothing.
                    If Me.ViewMode = ViewModeEnum.MasterView Then
                        If Me.Term3InvoiceLineID_Bursary1.HasValue = False Then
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
#End Region
#Region " Term3InvoiceLineID_Bursary2 - column "
    ''' <summary>
    ''' This follows the same pattern as Bursary1, but for the Bursary2 column of tblDLInvoiceLine.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public ReadOnly Property Term3InvoiceLineID_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("{00000000-0000-0000-0000-000000000000}")
            End If
            ' Returns Nothing when the lookup row is missing, which hides the field under
            ' EditorDecides in MasterView.
            Return Term3InvoiceLineID_DLInvoiceLineLK?.Bursary2
        End Get
    End Property
    ''' <summary>
    ''' Property: Label
    ''' Column:[Bursary2]
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Bursary2_Label As String
        Get
            Dim lngStr As String = ""
            If Me.UserGetLabelDsc(NameOf(Term3InvoiceLineID_Bursary2), lngStr) = False Then
                ' Language key "Bursary2", with "Bursary 2" as the untranslated default.
                lngStr = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return lngStr
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_Bursary2_Visible As Boolean
        Get
            ' The hook is keyed by NameOf, so renaming the property also renames the key that user
            ' visibility settings must use.
            Select Case UserCodeCheckVisibility(NameOf(Term3InvoiceLineID_Bursary2))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.EditorDecides
                    If Me.ViewMode = ViewModeEnum.MasterView Then
                        If Me.Term3InvoiceLineID_Bursary2.HasValue = False Then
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
#End Region
#Region " Term3InvoiceLineID_Bursary1Amt - column "
    ''' <summary>
    ''' This amount is a non-nullable Decimal. A missing lookup row and a stored zero therefore both
    ''' read as 0 and cannot be told apart by callers.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property Term3InvoiceLineID_Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode returns 1, a non-zero value, so the field is visible under the
                ' MasterView rule and the currency format has a number to render.
                Return 1
            End If
            ' If(x, 0D) coalesces a Nothing from the ?. chain to zero, which is how the
            ' missing-row case becomes 0.
            Return If(Term3InvoiceLineID_DLInvoiceLineLK?.Bursary1Amt, 0D)
        End Get
    End Property
    ''' <summary>
    ''' Property: Formatted
    ''' Column: Bursary1Amt
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Bursary1Amt_Formatted As String
        Get
            Dim lngStr As String = ""
            ' UserGetFormattedValue can supply the display text. When it declines, the value is
            ' formatted as currency.
            If Me.UserGetFormattedValue(NameOf(Term3InvoiceLineID_Bursary1Amt), lngStr) = False Then
                ' The :c specifier formats using the current culture's currency symbol and decimal
                ' digits. For example, 12.5 renders as "$12.50" under en-US and as "£12.50" under
                ' en-GB.
                lngStr = $"{Term3InvoiceLineID_Bursary1Amt:c}"
            End If
            Return lngStr
        End Get
    End Property
    ''' <summary>
    ''' Property: Label
    ''' Column: Bursary1Amt
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Bursary1Amt_Label As String
        Get
            Dim lngStr As String = ""
            If Me.UserGetLabelDsc(NameOf(Term3InvoiceLineID_Bursary1Amt), lngStr) = False Then
                ' Language key "Bursary1Amt", with the given text as the untranslated default.
                lngStr = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
            End If
            Return lngStr
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term3InvoiceLineID_Bursary1Amt))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.EditorDecides
                    If Me.ViewMode = ViewModeEnum.MasterView Then
                        ' Because of the zero coalescing above, a row whose amount is genuinely 0
                        ' is hidden in MasterView just like a row with no lookup at all.
                        If Me.Term3InvoiceLineID_Bursary1Amt = 0 Then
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
#End Region
#Region " Term3InvoiceLineID_Bursary2Amt - column "
    ''' <summary>
    ''' Same pattern as Bursary1Amt, for the Bursary2Amt column: design mode returns 1, and
    ''' otherwise a missing row yields 0.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property Term3InvoiceLineID_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Return If(Term3InvoiceLineID_DLInvoiceLineLK?.Bursary2Amt, 0D)
        End Get
    End Property
    ''' <summary>
    ''' Property: Formatted
    ''' Column: Bursary2Amt
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Bursary2Amt_Formatted As String
        Get
            Dim lngStr As String = ""
            If Me.UserGetFormattedValue(NameOf(Term3InvoiceLineID_Bursary2Amt), lngStr) = False Then
                ' Currency formatting follows the current culture, for example 100 becomes
                ' "$100.00" under en-US.
                lngStr = $"{Term3InvoiceLineID_Bursary2Amt:c}"
            End If
            Return lngStr
        End Get
    End Property
    ''' <summary>
    ''' Property: Label
    ''' Column: Bursary2Amt
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Bursary2Amt_Label As String
        Get
            Dim lngStr As String = ""
            If Me.UserGetLabelDsc(NameOf(Term3InvoiceLineID_Bursary2Amt), lngStr) = False Then
                lngStr = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
            End If
            Return lngStr
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_Bursary2Amt_Visible As Boolean
        Get
            ' A zero amount hides the field only under EditorDecides in MasterView. A hook answer
            ' of Visible shows it even at zero.
            Select Case UserCodeCheckVisibility(NameOf(Term3InvoiceLineID_Bursary2Amt))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.EditorDecides
                    If Me.ViewMode = ViewModeEnum.MasterView Then
                        If Me.Term3InvoiceLineID_Bursary2Amt = 0 Then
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
#End Region
#Region " Term3InvoiceLineID_Remission - column "
    ''' <summary>
    ''' This is a Guid reference held on the invoice line, and it is Nothing when the lookup row is
    ''' absent.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property Term3InvoiceLineID_Remission As Guid?
        Get
            ' In design mode a fixed Guid is returned, so HasValue is True and the field appears
            ' in MasterView while designing.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("{00000000-0000-0000-0000-000000000000}")
            End If
            Return Term3InvoiceLineID_DLInvoiceLineLK?.Remission
        End Get
    End Property
    ''' <summary>
    ''' Property: Label
    ''' Column:[Remission]
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Remission_Label As String
        Get
            Dim lngStr As String = ""
            If Me.UserGetLabelDsc(NameOf(Term3InvoiceLineID_Remission), lngStr) = False Then
                ' Language key and default text are both "Remission".
                lngStr = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return lngStr
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term3InvoiceLineID_Remission))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.EditorDecides
                    If Me.ViewMode = ViewModeEnum.MasterView Then
                        ' Presence of the Guid, not its value, decides visibility here: any
                        ' non-Nothing Guid shows the field in MasterView.
                        If Me.Term3InvoiceLineID_Remission.HasValue = False Then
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
#End Region
#Region " Term3InvoiceLineID_RemissionAmt - column "
    ''' <summary>
    ''' This is a Decimal amount column, coalesced to 0 when the lookup row is missing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property Term3InvoiceLineID_RemissionAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Return If(Term3InvoiceLineID_DLInvoiceLineLK?.RemissionAmt, 0D)
        End Get
    End Property
    ''' <summary>
    ''' Property: Formatted
    ''' Column: RemissionAmt
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_RemissionAmt_Formatted As String
        Get
            Dim lngStr As String = ""
            If Me.UserGetFormattedValue(NameOf(Term3InvoiceLineID_RemissionAmt), lngStr) = False Then
                ' Currency format in the current culture, for example 7.25 renders as "$7.25"
                ' under en-US.
                lngStr = $"{Term3InvoiceLineID_RemissionAmt:c}"
            End If
            Return lngStr
        End Get
    End Property
    ''' <summary>
    ''' Property: Label
    ''' Column: RemissionAmt
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_RemissionAmt_Label As String
        Get
            Dim lngStr As String = ""
            If Me.UserGetLabelDsc(NameOf(Term3InvoiceLineID_RemissionAmt), lngStr) = False Then
                lngStr = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return lngStr
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_RemissionAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term3InvoiceLineID_RemissionAmt))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.EditorDecides
                    If Me.ViewMode = ViewModeEnum.MasterView Then
                        ' A coalesced zero and a stored zero are treated alike and both hide the
                        ' field in MasterView.
                        If Me.Term3InvoiceLineID_RemissionAmt = 0 Then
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
#End Region
#Region " Term3InvoiceLineID_DiscountCodeID - column "
    ''' <summary>
    ''' This is a nullable Guid taken from the DiscountCodeID column. No coalescing is applied, so
    ''' an absent row gives Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeID As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("{00000000-0000-0000-0000-000000000000}")
            End If
            Return Term3InvoiceLineID_DLInvoiceLineLK?.DiscountCodeID
        End Get
    End Property
    ''' <summary>
    ''' Property: Label
    ''' Column:[DiscountCodeID]
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeID_Label As String
        Get
            Dim lngStr As String = ""
            If Me.UserGetLabelDsc(NameOf(Term3InvoiceLineID_DiscountCodeID), lngStr) = False Then
                ' Language key "DiscountCodeID", with "Discount Code ID" as the default text.
                lngStr = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return lngStr
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term3InvoiceLineID_DiscountCodeID))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.EditorDecides
                    If Me.ViewMode = ViewModeEnum.MasterView Then
                        ' Hidden in MasterView under EditorDecides when there is no code Guid;
                        ' shown in every other view.
                        If Me.Term3InvoiceLineID_DiscountCodeID.HasValue = False Then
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
#End Region
#Region " Term3InvoiceLineID_DiscountCodeAmt - column "
    ''' <summary>
    ''' This is a Decimal discount amount, defaulting to 0 when the lookup row is absent.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Return If(Term3InvoiceLineID_DLInvoiceLineLK?.DiscountCodeAmt, 0D)
        End Get
    End Property
    ''' <summary>
    ''' Property: Formatted
    ''' Column: DiscountCodeAmt
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeAmt_Formatted As String
        Get
            Dim lngStr As String = ""
            If Me.UserGetFormattedValue(NameOf(Term3InvoiceLineID_DiscountCodeAmt), lngStr) = False Then
                ' Unless the formatting hook overrides it, the amount renders as culture currency,
                ' for example 3 becomes "$3.00" under en-US.
                lngStr = $"{Term3InvoiceLineID_DiscountCodeAmt:c}"
            End If
            Return lngStr
        End Get
    End Property
    ''' <summary>
    ''' Property: Label
    ''' Column: DiscountCodeAmt
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim lngStr As String = ""
            If Me.UserGetLabelDsc(NameOf(Term3InvoiceLineID_DiscountCodeAmt), lngStr) = False Then
                lngStr = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return lngStr
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term3InvoiceLineID_DiscountCodeAmt))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.EditorDecides
                    If Me.ViewMode = ViewModeEnum.MasterView Then
                        ' Zero, whether stored or defaulted, hides the amount in MasterView under
                        ' EditorDecides.
                        If Me.Term3InvoiceLineID_DiscountCodeAmt = 0 Then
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
#End Region
#Region " Term3InvoiceLineID_DiscountDsc - column "
    ''' <summary>
    ''' This is a text column with MaxLength 255. Unlike the numeric columns it is not coalesced, so
    ''' a missing lookup row returns Nothing rather than "".
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term3InvoiceLineID_DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode returns a descriptive literal, so the field has non-empty text and
                ' is visible in MasterView while designing.
                Return "(DiscountDsc Value)"
            End If
            Return Term3InvoiceLineID_DLInvoiceLineLK?.DiscountDsc
        End Get
    End Property
    ''' <summary>
    ''' Property: Label
    ''' Column:[DiscountDsc]
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_DiscountDsc_Label As String
        Get
            Dim lngStr As String = ""
            If Me.UserGetLabelDsc(NameOf(Term3InvoiceLineID_DiscountDsc), lngStr) = False Then
                ' The language key "DiscountDsc" falls back to the shorter text "Discount".
                lngStr = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return lngStr
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term3InvoiceLineID_DiscountDsc))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.EditorDecides
                    If Me.ViewMode = ViewModeEnum.MasterView Then
                        ' VB string equality treats Nothing as equal to "". Both a missing lookup
                        ' row and an empty description therefore hide the field here, without a
                        ' separate null check.
                        If Me.Term3InvoiceLineID_DiscountDsc = "" Then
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
#End Region
#Region " Term3InvoiceLineID_SiblingDiscountType - column "
    ''' <summary>
    ''' This holds a one-character code with MaxLength 1. The Formatted property below maps it to
    ''' display text.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountType As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode returns "P" so that the formatted property shows "Percentage" and
                ' the visibility rule sees a non-empty value.
                Return "P"
            End If
            Return Term3InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountType
        End Get
    End Property
    ''' <summary>
    ''' Property: Formatted
    ''' Column: SiblingDiscountType
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountType_Formatted As String
        Get
            Dim lngStr As String = ""
            ' The formatting hook runs first. Only when it returns False is the built-in
            ' code-to-text mapping applied.
            If Me.UserGetFormattedValue(NameOf(Term3InvoiceLineID_SiblingDiscountType), lngStr) = False Then
                ' Mapping: "P" gives "Percentage" and "V" gives "Value". Nothing, "" or any other
                ' code gives an empty string. The English text here is fixed and does not go
                ' through the language table.
                Select Case Term3InvoiceLineID_SiblingDiscountType
                    Case Nothing
                        lngStr = ""
                    Case "P"
                        lngStr = "Percentage"
                    Case "V"
                        lngStr = "Value"
                    Case Else
                        lngStr = ""
                End Select
            End If
            Return lngStr
        End Get
    End Property
    ''' <summary>
    ''' Property: Label
    ''' Column: SiblingDiscountType
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountType_Label As String
        Get
            Dim lngStr As String = ""
            If Me.UserGetLabelDsc(NameOf(Term3InvoiceLineID_SiblingDiscountType), lngStr) = False Then
                ' Language key "SiblingDiscountType", with "Sibling Discount Type" as the default
                ' text.
                lngStr = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return lngStr
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term3InvoiceLineID_SiblingDiscountType))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.EditorDecides
                    If Me.ViewMode = ViewModeEnum.MasterView Then
                        ' As with DiscountDsc, Nothing and "" compare equal in VB, so a missing
                        ' row hides the type in MasterView.
                        If Me.Term3InvoiceLineID_SiblingDiscountType = "" Then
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
    ''' Visibility for the "Percentage" choice is keyed by a literal string rather than NameOf, so
    ''' any rename must keep the hook key in step by hand.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountType_Percentage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SiblingDiscountType_Percentage")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.EditorDecides
                    ' Unlike the column rules, EditorDecides always shows this choice, with no
                    ' ViewMode or value test.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the Percentage choice, keyed by the literal
    ''' "Term3InvoiceLineID_SiblingDiscountType_Value".
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SiblingDiscountType_Value")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.EditorDecides
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " Term3InvoiceLineID_SiblingDiscountValue - column "
    ''' <summary>
    ''' This value is a Single, not a Decimal, and it is coalesced with 0F when the lookup row is
    ''' missing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode returns 1, so the field is non-zero and visible in MasterView.
                Return 1
            End If
            Return If(Term3InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountValue, 0F)
        End Get
    End Property
    ''' <summary>
    ''' Property: Formatted
    ''' Column: SiblingDiscountValue
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountValue_Formatted As String
        Get
            Dim lngStr As String = ""
            If Me.UserGetFormattedValue(NameOf(Term3InvoiceLineID_SiblingDiscountValue), lngStr) = False Then
                ' No format specifier is used, so the Single renders with its default
                ' culture-aware text and no currency symbol, for example 12.5 becomes "12.5" under
                ' en-US.
                lngStr = $"{Term3InvoiceLineID_SiblingDiscountValue}"
            End If
            Return lngStr
        End Get
    End Property
    ''' <summary>
    ''' Property: Label
    ''' Column: SiblingDiscountValue
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountValue_Label As String
        Get
            Dim lngStr As String = ""
            If Me.UserGetLabelDsc(NameOf(Term3InvoiceLineID_SiblingDiscountValue), lngStr) = False Then
                ' Language key "SiblingDiscountValue", with "Sibling Discount Value" as the
                ' default text.
                lngStr = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If
            Return lngStr
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term3InvoiceLineID_SiblingDiscountValue))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.EditorDecides
                    If Me.ViewMode = ViewModeEnum.MasterView Then
                        ' An exact comparison of the Single with 0 hides the field in MasterView.
                        ' The defaulted 0F from a missing row hits this branch.
                        If Me.Term3InvoiceLineID_SiblingDiscountValue = 0 Then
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
#End Region
#Region " Term3InvoiceLineID_SiblingDiscount - column "
    ''' <summary>
    ''' This is a Decimal amount, kept separate from the Single SiblingDiscountValue above, and
    ''' defaults to 0 when no lookup row exists.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Return If(Term3InvoiceLineID_DLInvoiceLineLK?.SiblingDiscount, 0D)
        End Get
    End Property
    ''' <summary>
    ''' Property: Formatted
    ''' Column: SiblingDiscount
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscount_Formatted As String
        Get
            Dim lngStr As String = ""
            If Me.UserGetFormattedValue(NameOf(Term3InvoiceLineID_SiblingDiscount), lngStr) = False Then
                ' Formatted as currency in the current culture, for example 4.5 renders as "$4.50"
                ' under en-US.
                lngStr = $"{Term3InvoiceLineID_SiblingDiscount:c}"
            End If
            Return lngStr
        End Get
    End Property
    ''' <summary>
    ''' Property: Label
    ''' Column: SiblingDiscount
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim lngStr As String = ""
            If Me.UserGetLabelDsc(NameOf(Term3InvoiceLineID_SiblingDiscount), lngStr) = False Then
                lngStr = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return lngStr
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term3InvoiceLineID_SiblingDiscount))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.EditorDecides
                    If Me.ViewMode = ViewModeEnum.MasterView Then
                        ' Zero hides the field in MasterView under EditorDecides; non-zero or
                        ' other views show it.
                        If Me.Term3InvoiceLineID_SiblingDiscount = 0 Then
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
#End Region
#Region " Term3InvoiceLineID_MultiDiscountType - column "
    ''' <summary>
    ''' A one-character code column, again with MaxLength 1. Unlike SiblingDiscountType, this region
    ''' offers no code-to-text formatting, so callers see the raw code.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscountType As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode returns a non-empty literal, which is enough for the field to be
                ' visible in MasterView.
                Return "(MultiDiscountType Value)"
            End If
            Return Term3InvoiceLineID_DLInvoiceLineLK?.MultiDiscountType
        End Get
    End Property
    ''' <summary>
    ''' Property: Label
    ''' Column:[MultiDiscountType]
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscountType_Label As String
        Get
            Dim lngStr As String = ""
            If Me.UserGetLabelDsc(NameOf(Term3InvoiceLineID_MultiDiscountType), lngStr) = False Then
                ' Language key "MultiDiscountType", with "Multi Discount Type" as the default
                ' text.
                lngStr = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If
            Return lngStr
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term3InvoiceLineID_MultiDiscountType))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.EditorDecides
                    If Me.ViewMode = ViewModeEnum.MasterView Then
                        ' Nothing and "" both compare equal to "" in VB, so an absent lookup row
                        ' hides the type in MasterView.
                        If Me.Term3InvoiceLineID_MultiDiscountType = "" Then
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
#End Region
#Region " Term3InvoiceLineID_MultiDiscountValue - column "
    ''' <summary>
    ''' This is a Single value coalesced with 0F. Its region provides value, formatted and label
    ''' properties only.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode returns 1 so the formatted text is non-empty while designing.
                Return 1
            End If
            Return If(Term3InvoiceLineID_DLInvoiceLineLK?.MultiDiscountValue, 0F)
        End Get
    End Property
    ''' <summary>
    ''' Property: Formatted
    ''' Column: MultiDiscountValue
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscountValue_Formatted As String
        Get
            Dim lngStr As String = ""
            If Me.UserGetFormattedValue(NameOf(Term3InvoiceLineID_MultiDiscountValue), lngStr) = False Then
                ' The default Single-to-string conversion is used with no currency symbol, for
                ' example 0.1 becomes "0.1" under en-US.
                lngStr = $"{Term3InvoiceLineID_MultiDiscountValue}"
            End If
            Return lngStr
        End Get
    End Property
    ''' <summary>
    ''' Property: Label
    ''' Column: MultiDiscountValue
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscountValue_Label As String
        Get
            Dim lngStr As String = ""
            If Me.UserGetLabelDsc(NameOf(Term3InvoiceLineID_MultiDiscountValue), lngStr) = False Then
                ' Language key "MultiDiscountValue", with "Multi Discount Value" as the default
                ' text.
                lngStr = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If
            Return lngStr
        End Get
    End Property

#End Region
#End Region

End Class
