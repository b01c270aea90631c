' Exposes the sibling discount type and value of the term 1 invoice line lookup as read-only
' properties, each with formatted-text, label and visibility companions. Every companion first
' asks a user hook (UserGetFormattedValue, UserGetLabelDsc or UserCodeCheckVisibility) and uses
' its built-in default only when the hook returns False or Default. In design mode the raw values
' are fixed samples, so the designer shows content without a loaded invoice line.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel

#Region " Properties "


    ''' <summary>
    ''' MaxLength 1 fits the single-letter codes decoded by the _Formatted property.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "P"
            ' The null-conditional yields Nothing when no invoice line lookup is loaded.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountType
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Formatted As String
        Get
            Dim str As String = ""
            ' A False result means the hook gave no override, so str is filled with the built-in
            ' text below.
            If UserGetFormattedValue("Term1InvoiceLineID_SiblingDiscountType", str) = False Then
                If Me.Term1InvoiceLineID_SiblingDiscountType Is Nothing Then
                    str = ""
                Else
                    ' Maps stored codes to display words, for example "P" becomes "Percentage" and
                    ' "V" becomes "Value". Any other code shows as blank.
                    Select Case Me.Term1InvoiceLineID_SiblingDiscountType
                        Case "P" : str = "Percentage"
                        Case "V" : str = "Value"
                        Case Else : str = ""
                    End Select
                End If
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Label As String
        Get
            Dim str As String = ""
            ' Looks up the localized text under the "SiblingDiscountType" key and passes "Sibling
            ' Discount Type" as the default.
            If UserGetLabelDsc("Term1InvoiceLineID_SiblingDiscountType", str) = False Then str = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            Return str
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryView Then
                        ' VB string equality treats Nothing as "", so in entry view the field is
                        ' hidden both when the type is blank and when no lookup is loaded.
                        If Me.Term1InvoiceLineID_SiblingDiscountType = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                ' Visibility values not listed above hide the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Percentage_Visible As Boolean
        Get
            ' Visibility of the percentage option, shown unless the hook says Hidden.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscountType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Value_Visible As Boolean
        Get
            ' Visibility of the value option, with the same rules as the percentage option.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscountType_Value")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1.0F
            Return Term1InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountValue
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue_Formatted As String
        Get
            Dim str As String = ""
            ' The "{0}" format uses the current culture, so 1.5 may show as "1.5" or "1,5".
            If UserGetFormattedValue("Term1InvoiceLineID_SiblingDiscountValue", str) = False Then str = String.Format("{0}", Me.Term1InvoiceLineID_SiblingDiscountValue)
            Return str
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue_Label As String
        Get
            Dim str As String = ""
            ' Same label pattern as the discount type, using the "SiblingDiscountValue" key.
            If UserGetLabelDsc("Term1InvoiceLineID_SiblingDiscountValue", str) = False Then str = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            Return str
        End Get
    End Property











































#End Region

End Class
