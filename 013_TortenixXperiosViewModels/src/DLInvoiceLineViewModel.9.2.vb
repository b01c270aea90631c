' Exposes read-only values from the object held in SubsidyTransLineID_DLInvoiceLineLK, with Label,
' Visible and sometimes Formatted companion properties for each one. Each value getter returns a
' constant while Bootstrapper.IsDesignMode is set. Otherwise it reads the related object through
' ?., so numbers fall back to zero and Guids and strings stay Nothing. Label and Formatted getters
' first pass a key to a user hook (UserGetLabelDsc, UserGetFormattedValue) and build their own
' text only when the hook returns False. Visible getters ask UserCodeCheckVisibility with the same
' key, and for its Table result they hide an empty value only while ViewMode is Detail. No getter
' here stores anything, so every read recomputes from the related object.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel

#Region "Properties(LKSubsidyTransLine)"

    ''' <summary>
    ''' Applies the visibility rule shared by the Visible properties below. Hide and Show from the
    ''' user hook are final. Table shows the field unless the view is Detail and the amount is zero.
    ''' Any other result hides it.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_SubsidyAmt_Visible() As Boolean
        Get
            ' The key is a literal string, so renaming this property does not change which entry
            ' UserCodeCheckVisibility is asked about.
            Select Case Me.UserCodeCheckVisibility("SubsidyTransLineID_SubsidyAmt")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' Table is the only result that looks at the data. The field is shown in every
                ' view mode except Detail, where an empty value hides it.
                Case CheckVisibilityEnum.Table
                    If ViewMode = ViewModeEnum.Detail Then
                        ' Worked cases: ViewMode Detail with an amount of 0 returns False. Any
                        ' other ViewMode with an amount of 0 falls through and returns True.
                        ' ViewMode Detail with a nonzero amount also returns True.
                        If SubsidyTransLineID_SubsidyAmt = 0.0 Then
                            Return False
                        End If
                    End If
                    Return True
                ' Any CheckVisibilityEnum value besides Hide, Show and Table ends here, so the
                ' field is hidden rather than shown by default.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property SubsidyTransLineID_SubsidyTransLineID As Guid?
        Get
            ' In design mode the getter returns a constant and never reads
            ' SubsidyTransLineID_DLInvoiceLineLK, so it works with no data loaded.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Because of ?., a missing related object yields Nothing instead of throwing. The
                ' matching Visible property treats that Nothing as empty.
                Return SubsidyTransLineID_DLInvoiceLineLK?.SubsidyTransLineID
            End If
        End Get

    End Property

    Public ReadOnly Property SubsidyTransLineID_SubsidyTransLineID_Label As String
        Get
            ' DisplayText starts as empty text and is handed to UserGetLabelDsc, which decides
            ' whether the user code supplies the label.
            Dim DisplayText As String = ""
            ' The hook key carries the SubsidyTransLineID_ prefix, but the language lookup below
            ' uses the bare field name. A change to either key affects only that lookup.
            If Me.UserGetLabelDsc("SubsidyTransLineID_SubsidyTransLineID", DisplayText) = False Then
                DisplayText = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            End If
            Return DisplayText
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_SubsidyTransLineID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SubsidyTransLineID_SubsidyTransLineID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Table
                    If ViewMode = ViewModeEnum.Detail Then
                        ' For the nullable Guid, emptiness means Is Nothing. In Detail view under
                        ' the Table rule, a missing related object and an unset ID both hide the
                        ' field.
                        If SubsidyTransLineID_SubsidyTransLineID Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property SubsidyTransLineID_Bursary1 As Guid?
        Get
            ' Design mode returns a constant here too, so the designer gets a non-Nothing Guid and
            ' the Visible check below keeps the field shown.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when the related object is absent or its Bursary1 is unset. The two
                ' cases cannot be told apart from this property.
                Return SubsidyTransLineID_DLInvoiceLineLK?.Bursary1
            End If
        End Get

    End Property

    Public ReadOnly Property SubsidyTransLineID_Bursary1_Label As String
        Get
            Dim DisplayText As String = ""
            ' The hook key is SubsidyTransLineID_Bursary1, while the fallback language key is
            ' Bursary1 with the default text Bursary 1.
            If Me.UserGetLabelDsc("SubsidyTransLineID_Bursary1", DisplayText) = False Then
                DisplayText = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return DisplayText
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_Bursary1_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SubsidyTransLineID_Bursary1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Table
                    If ViewMode = ViewModeEnum.Detail Then
                        ' Same Table rule as the other Guid fields: hidden in Detail view only
                        ' when the value is Nothing.
                        If SubsidyTransLineID_Bursary1 Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public ReadOnly Property SubsidyTransLineID_Bursary2 As Guid?
        Get
            ' Design mode short-circuits before SubsidyTransLineID_DLInvoiceLineLK is touched.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing propagates from either a missing related object or an unset Bursary2.
                Return SubsidyTransLineID_DLInvoiceLineLK?.Bursary2
            End If
        End Get

    End Property

    Public ReadOnly Property SubsidyTransLineID_Bursary2_Label As String
        Get
            Dim DisplayText As String = ""
            ' Lookup order: user label first, then XperiosLanguage with the key Bursary2.
            If Me.UserGetLabelDsc("SubsidyTransLineID_Bursary2", DisplayText) = False Then
                DisplayText = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return DisplayText
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_Bursary2_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SubsidyTransLineID_Bursary2")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Table
                    If ViewMode = ViewModeEnum.Detail Then
                        ' An empty Bursary2 hides the field only in Detail view when
                        ' UserCodeCheckVisibility answered Table.
                        If SubsidyTransLineID_Bursary2 Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property SubsidyTransLineID_Bursary1Amt As Decimal
        Get
            ' The constant 1.0 converts to Decimal 1, so in the designer the amount is nonzero and
            ' its Visible property keeps it in Detail view.
            If Bootstrapper.IsDesignMode Then
                Return 1.0
            Else
                ' If(..., 0D) turns a missing related object or a Nothing amount into 0. Consumers
                ' therefore never see Nothing, and a missing amount looks the same as a real zero.
                Return If(SubsidyTransLineID_DLInvoiceLineLK?.Bursary1Amt, 0D)
            End If
        End Get

    End Property
    '''<summary>Currency formatting of Bursary1Amt</summary>
    Public ReadOnly Property SubsidyTransLineID_Bursary1Amt_Formatted() As String
        Get
            ' FormattedText stays empty unless the hook fills it or the currency fallback runs.
            Dim FormattedText As String = ""
            If Me.UserGetFormattedValue("SubsidyTransLineID_Bursary1Amt", FormattedText) = False Then
                ' The {0:c} format uses the current culture's currency settings. For example, 12.5
                ' gives $12.50 under en-US and 12,50 € under de-DE.
                FormattedText = String.Format("{0:c}", SubsidyTransLineID_Bursary1Amt)
            End If
            Return FormattedText
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_Bursary1Amt_Label As String
        Get
            Dim DisplayText As String = ""
            If Me.UserGetLabelDsc("SubsidyTransLineID_Bursary1Amt", DisplayText) = False Then
                ' The default text is Bursary 1Amt exactly as written, used only when the language
                ' lookup supplies nothing else.
                DisplayText = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
            End If
            Return DisplayText
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_Bursary1Amt_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SubsidyTransLineID_Bursary1Amt")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Table
                    If ViewMode = ViewModeEnum.Detail Then
                        ' The Decimal is compared with a Double literal. 0D equals 0.0, so the
                        ' field hides, while 0.01D does not. A missing related object reads as 0
                        ' and hides it as well.
                        If SubsidyTransLineID_Bursary1Amt = 0.0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property SubsidyTransLineID_Bursary2Amt As Decimal
        Get
            ' Design mode yields Decimal 1, giving the Formatted and Visible properties a nonzero
            ' amount to work with.
            If Bootstrapper.IsDesignMode Then
                Return 1.0
            Else
                ' A missing related object or amount collapses to 0D, so Bursary2Amt_Formatted
                ' renders a zero currency amount rather than empty text.
                Return If(SubsidyTransLineID_DLInvoiceLineLK?.Bursary2Amt, 0D)
            End If
        End Get

    End Property
    '''<summary>Currency formatting of Bursary2Amt</summary>
    Public ReadOnly Property SubsidyTransLineID_Bursary2Amt_Formatted() As String
        Get
            Dim FormattedText As String = ""
            ' If UserGetFormattedValue returns True, its text is used as given and no currency
            ' formatting is applied.
            If Me.UserGetFormattedValue("SubsidyTransLineID_Bursary2Amt", FormattedText) = False Then
                FormattedText = String.Format("{0:c}", SubsidyTransLineID_Bursary2Amt)
            End If
            Return FormattedText
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_Bursary2Amt_Label As String
        Get
            Dim DisplayText As String = ""
            If Me.UserGetLabelDsc("SubsidyTransLineID_Bursary2Amt", DisplayText) = False Then
                ' The fallback default text is Bursary 2Amt.
                DisplayText = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
            End If
            Return DisplayText
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_Bursary2Amt_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SubsidyTransLineID_Bursary2Amt")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Table
                    If ViewMode = ViewModeEnum.Detail Then
                        ' A zero Bursary2Amt, including one produced by a missing related object,
                        ' hides the field in Detail view under the Table rule.
                        If SubsidyTransLineID_Bursary2Amt = 0.0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property SubsidyTransLineID_Remission As Guid?
        Get
            ' Design mode returns a constant Guid without reading
            ' SubsidyTransLineID_DLInvoiceLineLK.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when the related object or its Remission is missing.
                Return SubsidyTransLineID_DLInvoiceLineLK?.Remission
            End If
        End Get

    End Property

    Public ReadOnly Property SubsidyTransLineID_Remission_Label As String
        Get
            Dim DisplayText As String = ""
            If Me.UserGetLabelDsc("SubsidyTransLineID_Remission", DisplayText) = False Then
                ' The language key and the default text are both Remission. The hook key keeps the
                ' SubsidyTransLineID_ prefix.
                DisplayText = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return DisplayText
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_Remission_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SubsidyTransLineID_Remission")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Table
                    If ViewMode = ViewModeEnum.Detail Then
                        ' Nullable Guid check. Only Nothing counts as empty, so any assigned Guid
                        ' keeps the field visible.
                        If SubsidyTransLineID_Remission Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property SubsidyTransLineID_RemissionAmt As Decimal
        Get
            ' Design mode supplies Decimal 1 for the remission amount.
            If Bootstrapper.IsDesignMode Then
                Return 1.0
            Else
                ' Zero stands in for both a missing related object and a missing RemissionAmt.
                Return If(SubsidyTransLineID_DLInvoiceLineLK?.RemissionAmt, 0D)
            End If
        End Get

    End Property
    '''<summary>Currency formatting of RemissionAmt</summary>
    Public ReadOnly Property SubsidyTransLineID_RemissionAmt_Formatted() As String
        Get
            Dim FormattedText As String = ""
            If Me.UserGetFormattedValue("SubsidyTransLineID_RemissionAmt", FormattedText) = False Then
                ' Currency formatting follows the current culture. For example, 0 formats as $0.00
                ' under en-US.
                FormattedText = String.Format("{0:c}", SubsidyTransLineID_RemissionAmt)
            End If
            Return FormattedText
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_RemissionAmt_Label As String
        Get
            Dim DisplayText As String = ""
            If Me.UserGetLabelDsc("SubsidyTransLineID_RemissionAmt", DisplayText) = False Then
                ' Fallback label text is Remission Amt under the key RemissionAmt.
                DisplayText = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return DisplayText
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_RemissionAmt_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SubsidyTransLineID_RemissionAmt")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Table
                    If ViewMode = ViewModeEnum.Detail Then
                        ' Zero hides the field only when the rule is Table and ViewMode is Detail.
                        ' In any other mode a zero amount is still shown.
                        If SubsidyTransLineID_RemissionAmt = 0.0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property SubsidyTransLineID_DiscountCodeID As Guid?
        Get
            ' A constant is returned in the designer, so no related object is needed there.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when SubsidyTransLineID_DLInvoiceLineLK is Nothing or has no
                ' DiscountCodeID.
                Return SubsidyTransLineID_DLInvoiceLineLK?.DiscountCodeID
            End If
        End Get

    End Property

    Public ReadOnly Property SubsidyTransLineID_DiscountCodeID_Label As String
        Get
            Dim DisplayText As String = ""
            If Me.UserGetLabelDsc("SubsidyTransLineID_DiscountCodeID", DisplayText) = False Then
                ' Fallback label Discount Code ID under the language key DiscountCodeID.
                DisplayText = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return DisplayText
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_DiscountCodeID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SubsidyTransLineID_DiscountCodeID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Table
                    If ViewMode = ViewModeEnum.Detail Then
                        ' An unset DiscountCodeID hides the field in Detail view when the Table
                        ' rule applies.
                        If SubsidyTransLineID_DiscountCodeID Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property SubsidyTransLineID_DiscountCodeAmt As Decimal
        Get
            ' Design mode returns Decimal 1, so the designer shows a nonzero discount amount.
            If Bootstrapper.IsDesignMode Then
                Return 1.0
            Else
                ' A missing related object or amount gives 0D, which the Visible rule treats as
                ' empty.
                Return If(SubsidyTransLineID_DLInvoiceLineLK?.DiscountCodeAmt, 0D)
            End If
        End Get

    End Property
    '''<summary>Currency formatting of DiscountCodeAmt</summary>
    Public ReadOnly Property SubsidyTransLineID_DiscountCodeAmt_Formatted() As String
        Get
            Dim FormattedText As String = ""
            If Me.UserGetFormattedValue("SubsidyTransLineID_DiscountCodeAmt", FormattedText) = False Then
                ' Same culture-dependent currency fallback as the other amounts. It runs only when
                ' the user hook declines.
                FormattedText = String.Format("{0:c}", SubsidyTransLineID_DiscountCodeAmt)
            End If
            Return FormattedText
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_DiscountCodeAmt_Label As String
        Get
            Dim DisplayText As String = ""
            If Me.UserGetLabelDsc("SubsidyTransLineID_DiscountCodeAmt", DisplayText) = False Then
                ' Fallback label Discount Code Amt under the key DiscountCodeAmt.
                DisplayText = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return DisplayText
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_DiscountCodeAmt_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SubsidyTransLineID_DiscountCodeAmt")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Table
                    If ViewMode = ViewModeEnum.Detail Then
                        ' In Detail view under Table, a zero discount amount hides the field,
                        ' whether the zero is stored or comes from a missing object.
                        If SubsidyTransLineID_DiscountCodeAmt = 0.0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property SubsidyTransLineID_DiscountDsc As String
        Get
            ' Design mode returns a fixed descriptive string so the designer has non-empty text.
            If Bootstrapper.IsDesignMode Then
                Return "(DiscountDsc Value)"
            Else
                ' May be Nothing when the related object is absent. There is no fallback to empty
                ' text here.
                Return SubsidyTransLineID_DLInvoiceLineLK?.DiscountDsc
            End If
        End Get

    End Property

    Public ReadOnly Property SubsidyTransLineID_DiscountDsc_Label As String
        Get
            Dim DisplayText As String = ""
            If Me.UserGetLabelDsc("SubsidyTransLineID_DiscountDsc", DisplayText) = False Then
                ' The label falls back to the short text Discount, not the field name.
                DisplayText = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return DisplayText
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_DiscountDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SubsidyTransLineID_DiscountDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Table
                    If ViewMode = ViewModeEnum.Detail Then
                        ' VB's = on strings treats Nothing as equal to empty text. A missing
                        ' description and an empty one therefore both hide the field in Detail
                        ' view.
                        If SubsidyTransLineID_DiscountDsc = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property SubsidyTransLineID_SiblingDiscountType As String
        Get
            ' Design mode returns P, which SubsidyTransLineID_SiblingDiscountType_Formatted turns
            ' into Percentage in the designer.
            If Bootstrapper.IsDesignMode Then
                Return "P"
            Else
                ' Holds the raw one-character code. Nothing when the related object is missing.
                Return SubsidyTransLineID_DLInvoiceLineLK?.SiblingDiscountType
            End If
        End Get

    End Property
    Public ReadOnly Property SubsidyTransLineID_SiblingDiscountType_Formatted() As String
        Get
            Dim FormattedText As String = ""
            ' The user hook can replace the whole mapping. The built-in code-to-text translation
            ' runs only when it returns False.
            If Me.UserGetFormattedValue("SubsidyTransLineID_SiblingDiscountType", FormattedText) = False Then
                ' Nothing and any unrecognised code both end as empty text. P maps to Percentage
                ' and V maps to Value.
                If SubsidyTransLineID_SiblingDiscountType Is Nothing Then
                    FormattedText = ""
                Else
                    Select Case SubsidyTransLineID_SiblingDiscountType
                        Case "P"
                            FormattedText = "Percentage"
                        Case "V"
                            FormattedText = "Value"
                        Case Else
                            FormattedText = ""
                    End Select
                End If
            End If
            Return FormattedText
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_SiblingDiscountType_Label As String
        Get
            Dim DisplayText As String = ""
            If Me.UserGetLabelDsc("SubsidyTransLineID_SiblingDiscountType", DisplayText) = False Then
                DisplayText = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return DisplayText
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_SiblingDiscountType_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SubsidyTransLineID_SiblingDiscountType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Table
                    If ViewMode = ViewModeEnum.Detail Then
                        ' Because Nothing compares equal to empty text here, a missing related
                        ' object hides the type in Detail view, as an empty code does.
                        If SubsidyTransLineID_SiblingDiscountType = "" Then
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
    ''' Visibility for the Percentage option alone. Its key adds _Percentage to the field key.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_SiblingDiscountType_Percentage_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SubsidyTransLineID_SiblingDiscountType_Percentage")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' Unlike the field-level Visible properties, the Table result here returns True
                ' without looking at the current value or the view mode.
                Case CheckVisibilityEnum.Table

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the Value option, with the key ending in _Value.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_SiblingDiscountType_Value_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SubsidyTransLineID_SiblingDiscountType_Value")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' Table always means shown for this option, regardless of ViewMode or the stored
                ' code.
                Case CheckVisibilityEnum.Table

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
    Public ReadOnly Property SubsidyTransLineID_SiblingDiscountValue As Single
        Get
            ' 1.0 becomes Single 1, so in the designer the Formatted property shows 1 and the
            ' field stays visible.
            If Bootstrapper.IsDesignMode Then
                Return 1.0
            Else
                ' This value is a Single, not a Decimal, so the fallback is 0.0F. A missing
                ' related object reads as zero.
                Return If(SubsidyTransLineID_DLInvoiceLineLK?.SiblingDiscountValue, 0.0F)
            End If
        End Get

    End Property
    Public ReadOnly Property SubsidyTransLineID_SiblingDiscountValue_Formatted() As String
        Get
            Dim FormattedText As String = ""
            If Me.UserGetFormattedValue("SubsidyTransLineID_SiblingDiscountValue", FormattedText) = False Then
                ' Plain {0} formatting, not currency, using the current culture. For example, 2.5F
                ' gives 2.5 under en-US and 2,5 under de-DE.
                FormattedText = String.Format("{0}", SubsidyTransLineID_SiblingDiscountValue)
            End If
            Return FormattedText
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_SiblingDiscountValue_Label As String
        Get
            Dim DisplayText As String = ""
            If Me.UserGetLabelDsc("SubsidyTransLineID_SiblingDiscountValue", DisplayText) = False Then
                ' Fallback label Sibling Discount Value under the key SiblingDiscountValue.
                DisplayText = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If
            Return DisplayText
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_SiblingDiscountValue_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SubsidyTransLineID_SiblingDiscountValue")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Table
                    If ViewMode = ViewModeEnum.Detail Then
                        ' The Single is compared with 0.0, so only an exact zero hides the field
                        ' in Detail view. 0.1F keeps it visible.
                        If SubsidyTransLineID_SiblingDiscountValue = 0.0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property SubsidyTransLineID_SiblingDiscount As Decimal
        Get
            ' Design mode returns Decimal 1 for the sibling discount amount.
            If Bootstrapper.IsDesignMode Then
                Return 1.0
            Else
                ' Decimal amount with a 0D fallback, kept separate from the Single
                ' SiblingDiscountValue above.
                Return If(SubsidyTransLineID_DLInvoiceLineLK?.SiblingDiscount, 0D)
            End If
        End Get

    End Property
    '''<summary>Currency formatting of SiblingDiscount</summary>
    Public ReadOnly Property SubsidyTransLineID_SiblingDiscount_Formatted() As String
        Get
            Dim FormattedText As String = ""
            If Me.UserGetFormattedValue("SubsidyTransLineID_SiblingDiscount", FormattedText) = False Then
                ' This amount gets currency formatting, while SiblingDiscountValue gets plain
                ' formatting.
                FormattedText = String.Format("{0:c}", SubsidyTransLineID_SiblingDiscount)
            End If
            Return FormattedText
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_SiblingDiscount_Label As String
        Get
            Dim DisplayText As String = ""
            If Me.UserGetLabelDsc("SubsidyTransLineID_SiblingDiscount", DisplayText) = False Then
                ' Fallback label Sibling Discount under the key SiblingDiscount.
                DisplayText = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return DisplayText
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_SiblingDiscount_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SubsidyTransLineID_SiblingDiscount")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Table
                    If ViewMode = ViewModeEnum.Detail Then
                        ' A zero sibling discount hides the field in Detail view under the Table
                        ' rule, as with the other Decimal amounts.
                        If SubsidyTransLineID_SiblingDiscount = 0.0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property SubsidyTransLineID_MultiDiscountType As String
        Get
            ' Design mode returns fixed text without reading the related object.
            If Bootstrapper.IsDesignMode Then
                Return "(MultiDiscountType Value)"
            Else
                ' Returns the stored code as is. It is Nothing when
                ' SubsidyTransLineID_DLInvoiceLineLK is Nothing.
                Return SubsidyTransLineID_DLInvoiceLineLK?.MultiDiscountType
            End If
        End Get

    End Property

    Public ReadOnly Property SubsidyTransLineID_MultiDiscountType_Label As String
        Get
            Dim DisplayText As String = ""
            ' The user label hook is asked first. Only on False does the label fall back to Multi
            ' Discount Type.
            If Me.UserGetLabelDsc("SubsidyTransLineID_MultiDiscountType", DisplayText) = False Then
                DisplayText = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If
            Return DisplayText
        End Get
    End Property

#End Region


End Class
