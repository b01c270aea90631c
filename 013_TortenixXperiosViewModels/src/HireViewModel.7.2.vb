Imports Tortenix.Xperios.Core

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

#Region "DLInvoiceLine Fields - Term 3=========================================="

    '======================================================================================================================
    '===begin code DLInvoiceLine fields
    '======================================================================================================================
    '
    Public ReadOnly Property Term3InvoiceLineID_SubsidyAmt_Visible As Boolean
        Get
            ' Every _Visible property here follows the same rule. An explicit user setting always
            ' wins. With no setting, the field shows in every view mode except read-only, where it
            ' shows only when it holds a value. The key is a string literal, not taken from the
            ' property name, so it must stay in step with the user settings saved under it.
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only read-only view hides empty values. Every other view mode shows the
                    ' field even when it has nothing in it.
                    If Me.ViewMode = PropertyAccess.ViewModeEnum.ReadOnly Then
                        ' This is an exact comparison, so any non-zero amount keeps the field
                        ' shown, including a negative one.
                        If Me.Term3InvoiceLineID_SubsidyAmt = 0 Then
                            Return False
                        End If
                    End If
                    ' This is reached in every view mode except read-only, and in read-only view
                    ' only when the amount is non-zero.
                    Return True
                ' Any other value of the enum hides the field rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute binds this property to the SubsidyTransLineID column of tblDLInvoiceLine for
    ''' the editor.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property Term3InvoiceLineID_SubsidyTransLineID As Guid?
        Get
            ' I don't think we want this spanning joins
            If Bootstrapper.IsDesignMode Then
                ' Design mode never reads the lookup record. A non-null Guid counts as present, so
                ' the Visible check shows this field in the designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The ?. operator yields Nothing when no term 3 invoice line is loaded. The Visible
            ' property treats that as empty and hides the field in read-only view.
            Return Me.Term3InvoiceLineID_DLInvoiceLineLK?.SubsidyTransLineID
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_SubsidyTransLineID_Label As String
        Get
            Dim s As String = ""
            ' A user label override wins. Otherwise the text comes from the language lookup for
            ' the column key, with the English text passed as its default.
            If UserGetLabelDsc("Term3InvoiceLineID_SubsidyTransLineID", s) = False Then
                s = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            End If
            ' This may be the user override or the language text. It is never left as the initial
            ' "", unless one of those returns it.
            Return s
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_SubsidyTransLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SubsidyTransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PropertyAccess.ViewModeEnum.ReadOnly Then
                        If Me.Term3InvoiceLineID_SubsidyTransLineID Is Nothing Then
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
    Public ReadOnly Property Term3InvoiceLineID_Bursary1 As Guid?
        Get
            ' I don't think we want this spanning joins
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.Term3InvoiceLineID_DLInvoiceLineLK?.Bursary1
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_Bursary1_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_Bursary1", s) = False Then
                s = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PropertyAccess.ViewModeEnum.ReadOnly Then
                        ' The bursary reference and its amount have separate visibility keys. A
                        ' bursary can therefore show in read-only view while its zero amount stays
                        ' hidden.
                        If Me.Term3InvoiceLineID_Bursary1 Is Nothing Then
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
    Public ReadOnly Property Term3InvoiceLineID_Bursary2 As Guid?
        Get
            ' I don't think we want this spanning joins
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.Term3InvoiceLineID_DLInvoiceLineLK?.Bursary2
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_Bursary2_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_Bursary2", s) = False Then
                s = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PropertyAccess.ViewModeEnum.ReadOnly Then
                        ' As with Bursary1, this visibility is independent of Bursary2Amt.
                        If Me.Term3InvoiceLineID_Bursary2 Is Nothing Then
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
    Public ReadOnly Property Term3InvoiceLineID_Bursary1Amt As Decimal
        Get
            ' I don't think we want this spanning joins
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1 rather than 0, so the amount passes the read-only non-zero
                ' check and the field shows in the designer.
                Return 1
            End If
            Return Me.Term3InvoiceLineID_DLInvoiceLineLK?.Bursary1Amt
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_Bursary1Amt_Formatted As String
        Get
            Dim s As String = ""
            ' A user-supplied formatted value is used as is. The currency fallback runs only when
            ' none is found.
            If UserGetFormattedValue("Term3InvoiceLineID_Bursary1Amt", s) = False Then
                ' A formatted value from user settings replaces this text entirely. Otherwise
                ' {0:c} uses the current culture's currency format: 25 shows as "£25.00" under
                ' en-GB and "$25.00" under en-US.
                s = String.Format("{0:c}", Me.Term3InvoiceLineID_Bursary1Amt)
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_Bursary1Amt_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_Bursary1Amt", s) = False Then
                s = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PropertyAccess.ViewModeEnum.ReadOnly Then
                        If Me.Term3InvoiceLineID_Bursary1Amt = 0 Then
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
    Public ReadOnly Property Term3InvoiceLineID_Bursary2Amt As Decimal
        Get
            ' I don't think we want this spanning joins
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return Me.Term3InvoiceLineID_DLInvoiceLineLK?.Bursary2Amt
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_Bursary2Amt_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_Bursary2Amt", s) = False Then
                s = String.Format("{0:c}", Me.Term3InvoiceLineID_Bursary2Amt)
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_Bursary2Amt_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_Bursary2Amt", s) = False Then
                s = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PropertyAccess.ViewModeEnum.ReadOnly Then
                        If Me.Term3InvoiceLineID_Bursary2Amt = 0 Then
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
    Public ReadOnly Property Term3InvoiceLineID_Remission As Guid?
        Get
            ' I don't think we want this spanning joins
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.Term3InvoiceLineID_DLInvoiceLineLK?.Remission
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_Remission_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_Remission", s) = False Then
                s = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return s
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
                    If Me.ViewMode = PropertyAccess.ViewModeEnum.ReadOnly Then
                        ' The remission reference and RemissionAmt are checked separately, so
                        ' either can show without the other.
                        If Me.Term3InvoiceLineID_Remission Is Nothing Then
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
    Public ReadOnly Property Term3InvoiceLineID_RemissionAmt As Decimal
        Get
            ' I don't think we want this spanning joins
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return Me.Term3InvoiceLineID_DLInvoiceLineLK?.RemissionAmt
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_RemissionAmt_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_RemissionAmt", s) = False Then
                s = String.Format("{0:c}", Me.Term3InvoiceLineID_RemissionAmt)
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_RemissionAmt_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_RemissionAmt", s) = False Then
                s = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return s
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
                    If Me.ViewMode = PropertyAccess.ViewModeEnum.ReadOnly Then
                        If Me.Term3InvoiceLineID_RemissionAmt = 0 Then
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
    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeID As Guid?
        Get
            ' I don't think we want this spanning joins
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.Term3InvoiceLineID_DLInvoiceLineLK?.DiscountCodeID
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeID_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_DiscountCodeID", s) = False Then
                s = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return s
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
                    If Me.ViewMode = PropertyAccess.ViewModeEnum.ReadOnly Then
                        ' The discount code reference and DiscountCodeAmt are checked separately,
                        ' so either can show without the other.
                        If Me.Term3InvoiceLineID_DiscountCodeID Is Nothing Then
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
    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeAmt As Decimal
        Get
            ' I don't think we want this spanning joins
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return Me.Term3InvoiceLineID_DLInvoiceLineLK?.DiscountCodeAmt
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeAmt_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_DiscountCodeAmt", s) = False Then
                s = String.Format("{0:c}", Me.Term3InvoiceLineID_DiscountCodeAmt)
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_DiscountCodeAmt", s) = False Then
                s = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return s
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
                    If Me.ViewMode = PropertyAccess.ViewModeEnum.ReadOnly Then
                        If Me.Term3InvoiceLineID_DiscountCodeAmt = 0 Then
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
    ''' MaxLength:=255 is the column limit passed to the editor for this description.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term3InvoiceLineID_DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder text is non-empty, so the Visible check shows the field in the
                ' designer.
                Return "(DiscountDsc Value)"
            Else
                Return Me.Term3InvoiceLineID_DLInvoiceLineLK?.DiscountDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_DiscountDsc_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_DiscountDsc", s) = False Then
                s = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return s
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
                    If Me.ViewMode = PropertyAccess.ViewModeEnum.ReadOnly Then
                        ' VB string equality treats Nothing and "" as equal. So this hides the
                        ' description both when no term 3 invoice line is loaded and when the
                        ' column is blank.
                        If Me.Term3InvoiceLineID_DiscountDsc = "" Then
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
    ''' MaxLength:=1 matches the one-character codes "P" and "V" that the formatter below maps.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' "P" is one of the two codes the formatter maps, so the designer shows
                ' "Percentage" under this field.
                Return "P"
            Else
                Return Me.Term3InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountType
            End If
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountType_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_SiblingDiscountType", s) = False Then
                ' Select Case would send Nothing to Case Else anyway. This branch only makes the
                ' null case explicit and gives the same blank text.
                If Me.Term3InvoiceLineID_SiblingDiscountType Is Nothing Then
                    s = ""
                Else
                    Select Case Me.Term3InvoiceLineID_SiblingDiscountType
                        ' "P" and "V" are the only codes given display text here. "Percentage" and
                        ' "Value" are fixed strings, not language lookups.
                        Case "P"
                            s = "Percentage"
                        Case "V"
                            s = "Value"
                        ' Codes other than "P" and "V" format as blank text. The Visible property
                        ' tests the raw code, not this text, so a non-empty unknown code still
                        ' counts as a value.
                        Case Else
                            s = ""
                    End Select
                End If
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountType_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_SiblingDiscountType", s) = False Then
                s = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SiblingDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PropertyAccess.ViewModeEnum.ReadOnly Then
                        ' Nothing and "" compare equal here, so a missing invoice line or a blank
                        ' code both hide the field in read-only view.
                        If Me.Term3InvoiceLineID_SiblingDiscountType = "" Then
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
    ''' This is keyed on a separate option name, not on the SiblingDiscountType field. With no user
    ''' setting it always shows, whatever the stored code or view mode, because no empty check
    ''' applies.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountType_Percentage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SiblingDiscountType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the percentage option above, under its own key.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SiblingDiscountType_Value")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Me.Term3InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountValue
            End If
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountValue_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_SiblingDiscountValue", s) = False Then
                ' Plain {0} adds no currency symbol and no fixed decimal places. With a point as
                ' decimal separator, 12.5 shows as "12.5" and 10 as "10".
                s = String.Format("{0}", Me.Term3InvoiceLineID_SiblingDiscountValue)
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountValue_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_SiblingDiscountValue", s) = False Then
                s = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SiblingDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PropertyAccess.ViewModeEnum.ReadOnly Then
                        ' The Single is compared exactly with 0, so any stored fraction, however
                        ' small, keeps the field shown.
                        If Me.Term3InvoiceLineID_SiblingDiscountValue = 0 Then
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
    ''' SiblingDiscount is a Decimal shown in currency format. SiblingDiscountValue above is a
    ''' Single shown without it.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Me.Term3InvoiceLineID_DLInvoiceLineLK?.SiblingDiscount
            End If
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscount_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_SiblingDiscount", s) = False Then
                s = String.Format("{0:c}", Me.Term3InvoiceLineID_SiblingDiscount)
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_SiblingDiscount", s) = False Then
                s = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return s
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
                    If Me.ViewMode = PropertyAccess.ViewModeEnum.ReadOnly Then
                        If Me.Term3InvoiceLineID_SiblingDiscount = 0 Then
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
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Any non-empty design text makes the field visible in the designer, through the
                ' same "" check used in read-only view.
                Return "(MultiDiscountType Value)"
            Else
                Return Me.Term3InvoiceLineID_DLInvoiceLineLK?.MultiDiscountType
            End If
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscountType_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_MultiDiscountType", s) = False Then
                s = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_MultiDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PropertyAccess.ViewModeEnum.ReadOnly Then
                        ' Nothing and "" compare equal, so a missing invoice line and a blank code
                        ' are treated alike.
                        If Me.Term3InvoiceLineID_MultiDiscountType = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Me.Term3InvoiceLineID_DLInvoiceLineLK?.MultiDiscountValue
            End If
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscountValue_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_MultiDiscountValue", s) = False Then
                ' There is no currency format, for the same reason as SiblingDiscountValue: the
                ' value is a Single shown as plain digits.
                s = String.Format("{0}", Me.Term3InvoiceLineID_MultiDiscountValue)
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscountValue_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_MultiDiscountValue", s) = False Then
                s = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_MultiDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PropertyAccess.ViewModeEnum.ReadOnly Then
                        ' The Single is compared exactly with 0, so only a stored value of exactly
                        ' zero hides the field in read-only view.
                        If Me.Term3InvoiceLineID_MultiDiscountValue = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '======================================================================================================================
    '===end code DLInvoiceLine fields
    '======================================================================================================================

#End Region



End Class
