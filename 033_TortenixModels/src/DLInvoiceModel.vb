Imports System.Runtime.Serialization

''' <summary>
''' A sales invoice (tblDLInvoice) as the V5 DLInvoice proxy reads it and DLInvoiceViewModel edits
''' it: the fields of syncDLInvoiceModel, with its lines as dependants.
''' </summary>
Public Class DLInvoiceModel
    Inherits Xperios.Core.ListBaseModel

    Public Sub New()
        MyBase.New()
        ' Starts as an empty list so AddDLInvoiceLine can add without a null check.
        DLInvoiceLineModels = New List(Of DLInvoiceLineModel)
    End Sub

#Region "Model Properties"

    <DataMember>
    Public Property TransID As Guid = Guid.NewGuid

    <DataMember>
    Public Property TransNo As Integer = 0

    <DataMember>
    Public Property TransDate As Date = Date.Today

    <DataMember>
    Public Property Debtor As Guid = Guid.Empty

    <DataMember>
    Public Property TransValue As Decimal = 0

    <DataMember>
    Public Property PaidValue As Decimal = 0

    <DataMember>
    Public Property Status As String = ""

    <DataMember>
    Public Property OrderNo As String = ""

    <DataMember>
    Public Property InvoiceHeading As String = ""

    <DataMember>
    Public Property AcademicYear As Guid? = Nothing

    <DataMember>
    Public Property InvoiceType As Byte? = Nothing

    <DataMember>
    Public Property DLInvoiceLineModels As List(Of DLInvoiceLineModel)

#End Region

    ''' <summary>
    ''' Adds a line keyed to this invoice and returns it.
    ''' </summary>
    Public Function AddDLInvoiceLine() As DLInvoiceLineModel
        Dim rtn As New DLInvoiceLineModel With {.TransID = TransID}
        DLInvoiceLineModels.Add(rtn)
        Return rtn
    End Function

End Class
