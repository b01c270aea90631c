' Exposes fields of the invoice line reached through Term1InvoiceLineID_DLInvoiceLineLK as
' read-only view-model properties, each with companion Formatted, Label and Visible properties
' built on the same pattern. Every companion first calls a user hook (UserGetFormattedValue,
' UserGetLabelDsc or UserCodeCheckVisibility) and uses its built-in default only when the hook
' returns False or NotSpecified. Raw values read the linked record through a null-conditional, so
' a missing record gives Nothing for strings and zero for numbers. In design mode fixed sample
' values are returned instead of touching the record. Visibility in Insert mode hides a field
' whose value is empty or zero unless a hook decides otherwise.
#Region "Imports"
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
#End Region
Partial Public Class GroupMemberViewModel

#Region "Autocode : DLInvoiceLine"

#Region "Term1InvoiceLineID.SiblingDiscountType"
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType As String
        Get
            ' The designer gets "P" so the formatted companion can show the mapped text
            ' "Percentage" without any data loaded.
            If Bootstrapper.IsDesignMode Then
                Return "P"
            Else
                ' The null-conditional returns Nothing instead of throwing when no invoice line is
                ' linked, and the Formatted and Visible properties below both treat that case.
                Return Term1InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountType
            End If
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Formatted As String
        Get
            Dim sRtn As String = ""
            ' When the hook returns True, sRtn is returned as the hook left it and the built-in
            ' code mapping is skipped entirely.
            If Not UserGetFormattedValue("Term1InvoiceLineID_SiblingDiscountType", sRtn) Then
                If Term1InvoiceLineID_SiblingDiscountType Is Nothing Then
                    sRtn = ""
                Else
                    ' Only the one-character codes "P" and "V" get text; any other code, including
                    ' an empty string, formats as "", the same result as a Nothing value.
                    Select Case Term1InvoiceLineID_SiblingDiscountType
                            Case "P"
                                sRtn = "Percentage"
                            Case "V"
                                sRtn = "Value"
                            Case Else
                                sRtn = ""
                        End Select
                End If
            End If
            Return sRtn
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Label As String
        Get
            Dim sRtn As String = ""
            ' A user-supplied label wins; otherwise the language lookup is keyed by the bare
            ' column name, with the English caption as default text.
            If Not UserGetLabelDsc("Term1InvoiceLineID_SiblingDiscountType", sRtn) Then
                sRtn = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return sRtn
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Visible As Boolean
        Get
            ' Hide and Show from the hook are final; NotSpecified falls through to the mode-based
            ' default, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewModeEnum.Insert Then
                        ' In VB a Nothing string compares equal to "", so in Insert mode the field
                        ' is hidden both when the code is empty and when no invoice line is linked
                        ' at all.
                        If Term1InvoiceLineID_SiblingDiscountType = "" Then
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
    ''' This flag and the Value one below are keyed by the option names that the Formatted mapping
    ''' produces, and unlike the main field they have no Insert-mode rule: NotSpecified shows them.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Percentage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscountType_Percentage")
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
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscountType_Value")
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
#End Region
#Region "Term1InvoiceLineID.SiblingDiscountValue"
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows a fixed sample of 1 so the designer renders a non-zero
                ' discount.
                Return 1.00
            Else
                ' A missing invoice line and a stored discount of zero both read as 0.0F here, so
                ' callers cannot tell the two apart from this property.
                Return If(Term1InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountValue, 0.0F)
            End If
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue_Formatted As String
        Get
            Dim sRtn As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_SiblingDiscountValue", sRtn) Then
                ' Plain interpolation gives the culture's default Single text with no fixed
                ' decimals, for example 2.5 renders as "2.5" and 10 as "10" under an English
                ' culture.
                sRtn = $"{Term1InvoiceLineID_SiblingDiscountValue}"
            End If
            Return sRtn
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue_Label As String
        Get
            Dim sRtn As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_SiblingDiscountValue", sRtn) Then
                sRtn = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If
            Return sRtn
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewModeEnum.Insert Then
                        ' Because a missing line reads as 0, a new record with no linked line or
                        ' with a zero discount hides this field; in every other view mode it is
                        ' shown.
                        If Term1InvoiceLineID_SiblingDiscountValue = 0 Then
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
#Region "Term1InvoiceLineID.SiblingDiscount"
#End Region
#Region "Term1InvoiceLineID.MultiDiscountType"
    <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The designer shows a descriptive placeholder for this code in place of a real
                ' one-character value.
                Return "(MultiDiscountType Value)"
            Else
                ' As with the sibling code, a missing invoice line yields Nothing here.
                Return Term1InvoiceLineID_DLInvoiceLineLK?.MultiDiscountType
            End If
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountType_Label As String
        Get
            Dim sRtn As String = ""
            ' There is no code-to-text mapping for this field, so only the raw code and this label
            ' are offered for display.
            If Not UserGetLabelDsc("Term1InvoiceLineID_MultiDiscountType", sRtn) Then
                sRtn = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If
            Return sRtn
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_MultiDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewModeEnum.Insert Then
                        ' Nothing or "" both hide the field in Insert mode, through the same VB
                        ' string comparison as the sibling discount type.
                        If Term1InvoiceLineID_MultiDiscountType = "" Then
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
#Region "Term1InvoiceLineID.MultiDiscountValue"
    <VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.00
            Else
                ' Zero stands in for a missing invoice line as well as for a real zero value.
                Return If(Term1InvoiceLineID_DLInvoiceLineLK?.MultiDiscountValue, 0.0F)
            End If
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue_Formatted As String
        Get
            Dim sRtn As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_MultiDiscountValue", sRtn) Then
                ' The culture's default Single text is used, so no percent or currency sign is
                ' added whichever discount type applies.
                sRtn = $"{Term1InvoiceLineID_MultiDiscountValue}"
            End If
            Return sRtn
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue_Label As String
        Get
            Dim sRtn As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_MultiDiscountValue", sRtn) Then
                sRtn = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If
            Return sRtn
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_MultiDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewModeEnum.Insert Then
                        ' In Insert mode a zero multi discount, or no linked line, hides the
                        ' field; in other modes NotSpecified always shows it.
                        If Term1InvoiceLineID_MultiDiscountValue = 0 Then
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
#Region "Term1InvoiceLineID.MultiDiscount"
#End Region
#Region "Term1InvoiceLineID.Discount"
#End Region
#Region "Term1InvoiceLineID.DeliveryCharge"
#End Region
#Region "Term1InvoiceLineID.UnitCharge"
    ''' <summary>
    ''' Unlike the discount values, this charge is a Decimal, so the currency formatting below keeps
    ''' exact cents.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "UnitCharge")>
    Public ReadOnly Property Term1InvoiceLineID_UnitCharge As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.00
            Else
                ' The Decimal literal 0D keeps the If expression typed as Decimal when the linked
                ' invoice line is missing.
                Return If(Term1InvoiceLineID_DLInvoiceLineLK?.UnitCharge, 0D)
            End If
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_UnitCharge_Formatted As String
        Get
            Dim sRtn As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_UnitCharge", sRtn) Then
                ' The "c" specifier applies the current culture's currency symbol and decimals,
                ' for example 12.5 under en-US becomes "$12.50".
                sRtn = $"{Term1InvoiceLineID_UnitCharge:c}"
            End If
            Return sRtn
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_UnitCharge_Label As String
        Get
            Dim sRtn As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_UnitCharge", sRtn) Then
                sRtn = XperiosLanguage.GetLanguageString("UnitCharge", "Unit Charge")
            End If
            Return sRtn
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_UnitCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_UnitCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewModeEnum.Insert Then
                        ' A new record with a zero unit charge, or with no linked invoice line,
                        ' hides the charge; in edit or view modes it is shown even when zero.
                        If Term1InvoiceLineID_UnitCharge = 0 Then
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
#Region "Term1InvoiceLineID.GoodsValue"
#End Region
#Region "Term1InvoiceLineID.VATValue"
#End Region
#Region "Term1InvoiceLineID.Narrative"
#End Region
#Region "Term1InvoiceLineID.LedgerCode"
#End Region
#Region "Term1InvoiceLineID.ServiceType"
#End Region
#Region "Term1InvoiceLineID.SourceType"
#End Region
#End Region

End Class
