' Exposes display-ready columns of the invoice line reached through
' Term2InvoiceLineID_DLInvoiceLineLK: the sibling and multi discount types and values, and the
' unit charge. Each column has a raw getter that reads the looked-up line, or returns a fixed
' sample value in design mode. The _Formatted, _Label and _Visible wrappers first ask a user hook
' and fall back to built-in behaviour only when the hook declines. The wrappers call the raw
' getter rather than the model, so a change to how a value is fetched reaches its text, label and
' visibility together. Nothing here writes back to the invoice line.
#Region " Imports "

Imports HtmlAgilityPack
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

#End Region

Partial Public Class HireViewModel

    ''' <summary>
    ''' The attribute binds this getter to the one-character SiblingDiscountType column of
    ''' tblDLInvoiceLine. When no invoice line is linked it returns Nothing, which the formatter
    ''' below turns into empty text and the grid-cell visibility check treats as blank.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountType() As String
        Get
            ' Design mode returns "P" so the designer preview shows a code that the formatter maps
            ' to "Percentage".
            If Bootstrapper.IsDesignMode Then
                Return "P"
            Else
                ' The lookup is read once into a local, so the null check and the member read use
                ' the same instance rather than evaluating the lookup property twice.
                Dim model = Term2InvoiceLineID_DLInvoiceLineLK
                If model Is Nothing Then
                    Return Nothing
                Else
                    Return model.SiblingDiscountType
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Turns the stored code into words: "P" gives "Percentage", "V" gives "Value", and Nothing or
    ''' any other code, for example "X", gives an empty string.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountType_Formatted() As String
        Get
            Dim result As String = ""
            ' A True answer from the hook means its result is used as is and the built-in mapping
            ' below is skipped.
            If UserGetFormattedValue("Term2InvoiceLineID_SiblingDiscountType", result) Then Return result
            If Term2InvoiceLineID_SiblingDiscountType Is Nothing Then
                result = ""
            Else
                Select Case Term2InvoiceLineID_SiblingDiscountType
                    Case "P"
                        result = "Percentage"
                    Case "V"
                        result = "Value"
                    Case Else
                        result = ""
                End Select
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' A user-supplied label wins; otherwise the language table is looked up by the bare column
    ''' name, with the English text as the fallback.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountType_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_SiblingDiscountType", label) Then Return label
            Return XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
        End Get
    End Property
    ''' <summary>
    ''' Hook answers Hide and Show are final. With no answer the field is shown, except in
    ''' GridCellEdit mode when the code is blank; there Nothing also counts as blank, because VB
    ''' string equality treats Nothing as equal to "". Any other enum value hides it.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SiblingDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.GridCellEdit Then
                        If Term2InvoiceLineID_SiblingDiscountType = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the individual "Percentage" option under its own hook key; unlike the field
    ''' itself it has no value or view-mode test, so it is shown unless the hook says Hide.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountType_Percentage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SiblingDiscountType_Percentage")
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
    ''' Same rule as the Percentage option, keyed on the "Value" option so each choice can be hidden
    ''' independently.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SiblingDiscountType_Value")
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
    ''' Returns Single, so the design-mode sample of 1 and the missing-line case both come back as
    ''' plain numbers.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountValue() As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim model = Term2InvoiceLineID_DLInvoiceLineLK
                If model Is Nothing Then
                    ' Returning Nothing from a Single property yields 0, so a missing invoice line
                    ' is indistinguishable from a zero discount to every caller, including the
                    ' visibility check below.
                    Return Nothing
                Else
                    Return model.SiblingDiscountValue
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountValue_Formatted() As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_SiblingDiscountValue", result) Then Return result
            ' Default Single-to-text conversion using the current culture, with no fixed decimals;
            ' for example 2.5 shows as "2.5", or "2,5" where the comma is the decimal separator.
            result = $"{Term2InvoiceLineID_SiblingDiscountValue}"
            Return result
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountValue_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_SiblingDiscountValue", label) Then Return label
            Return XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SiblingDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.GridCellEdit Then
                        ' In grid-cell editing a zero value is hidden, which covers both a real
                        ' zero discount and a missing invoice line.
                        If Term2InvoiceLineID_SiblingDiscountValue = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' String code read from the invoice line's MultiDiscountType column; design mode returns
    ''' descriptive placeholder text rather than a code, and a missing line gives Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscountType() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MultiDiscountType Value)"
            Else
                Dim model = Term2InvoiceLineID_DLInvoiceLineLK
                If model Is Nothing Then
                    Return Nothing
                Else
                    Return model.MultiDiscountType
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscountType_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_MultiDiscountType", label) Then Return label
            Return XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_MultiDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.GridCellEdit Then
                        ' As with the sibling type, Nothing compares equal to "" here, so a
                        ' missing line hides the field in grid-cell editing.
                        If Term2InvoiceLineID_MultiDiscountType = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Mirrors the sibling discount value: design mode gives 1, a linked line gives its
    ''' MultiDiscountValue.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscountValue() As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim model = Term2InvoiceLineID_DLInvoiceLineLK
                If model Is Nothing Then
                    ' Nothing on a Single becomes 0, so no linked line reads as a zero multi
                    ' discount.
                    Return Nothing
                Else
                    Return model.MultiDiscountValue
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscountValue_Formatted() As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_MultiDiscountValue", result) Then Return result
            ' Plain culture-dependent number text, with the same formatting as the sibling
            ' discount value.
            result = $"{Term2InvoiceLineID_MultiDiscountValue}"
            Return result
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscountValue_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_MultiDiscountValue", label) Then Return label
            Return XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_MultiDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.GridCellEdit Then
                        ' A zero multi discount, or no linked line, hides this value in grid-cell
                        ' editing.
                        If Term2InvoiceLineID_MultiDiscountValue = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Decimal unit charge taken from the looked-up invoice line; design mode shows 1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "UnitCharge")>
    Public ReadOnly Property Term2InvoiceLineID_UnitCharge() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim model = Term2InvoiceLineID_DLInvoiceLineLK
                If model Is Nothing Then
                    ' Nothing on a Decimal becomes 0D, so a missing line reads as a zero charge.
                    Return Nothing
                Else
                    Return model.UnitCharge
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_UnitCharge_Formatted() As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_UnitCharge", result) Then Return result
            ' The "c" specifier formats as currency for the current culture, with its symbol and
            ' decimal digits; for example 12.5 shows as "$12.50" under en-US.
            result = $"{Term2InvoiceLineID_UnitCharge:c}"
            Return result
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_UnitCharge_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_UnitCharge", label) Then Return label
            Return XperiosLanguage.GetLanguageString("UnitCharge", "Unit Charge")
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_UnitCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_UnitCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.GridCellEdit Then
                        ' A zero charge, or no linked line, is hidden in grid-cell editing; in any
                        ' other mode it is still shown.
                        If Term2InvoiceLineID_UnitCharge = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
End Class
