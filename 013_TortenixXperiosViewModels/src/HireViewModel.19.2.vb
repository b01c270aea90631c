' Exposes the paid amount of the linked term-2 invoice line as three read-only properties: the raw
' amount, its display text and its caption. The raw amount is read from the related invoice line
' object. The text and caption properties first try a user override under the key
' "Term2InvoiceLineID_PaidValue" and otherwise fall back to a default.
Imports System.Xml.Serialization
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Zendevio.Models
Imports System.Text.RegularExpressions
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.LKDLInvoiceLineViewModel

Partial Public Class HireViewModel

#Region "Fields - DLInvoiceLine"

#Region "Field: DLInvoiceLine.Discount"



#End Region

#Region "Field: DLInvoiceLine.GoodsValue"




#End Region

#Region "Field: DLInvoiceLine.VATValue"




#End Region

#Region "Field: DLInvoiceLine.Narrative"



#End Region

#Region "Field: DLInvoiceLine.LedgerCode"



#End Region

#Region "Field: DLInvoiceLine.ServiceType"



#End Region

#Region "Field: DLInvoiceLine.SourceType"



















#End Region

#Region "Field: DLInvoiceLine.SourceID"



#End Region

#Region "Field: DLInvoiceLine.ActivityRate"



#End Region

#Region "Field: DLInvoiceLine.PupilID"



#End Region

#Region "Field: DLInvoiceLine.PaidValue"

    ''' <summary>
    ''' The attribute ties this property to the PaidValue column of tblDLInvoiceLine.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "PaidValue")>
    Public ReadOnly Property Term2InvoiceLineID_PaidValue As Decimal
        Get
            ' In design mode PaidValue is 1, so the formatted text is a non-zero currency
            ' amount.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Outside design mode the amount comes from the linked invoice line.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.PaidValue
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_PaidValue_Formatted As String
        Get
            ' Receives the override text when one exists.
            Dim result = ""
            If UserGetFormattedValue("Term2InvoiceLineID_PaidValue", result) Then Return result
            ' The user override is checked first; without one, the paid amount uses the
            ' current culture's currency format, e.g. 40 becomes £40.00 under en-GB.
            Return $"{Term2InvoiceLineID_PaidValue:c}"
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_PaidValue_Label As String
        Get
            Dim result = ""
            ' A user-defined caption under the same key takes priority over the language lookup.
            If UserGetLabelDsc("Term2InvoiceLineID_PaidValue", result) Then Return result
            ' Falls back to the "PaidValue" language string, with "Paid Value" as its default
            ' text.
            Return XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
        End Get
    End Property
#End Region

#End Region

End Class
