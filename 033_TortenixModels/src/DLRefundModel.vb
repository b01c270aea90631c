Imports System.Runtime.Serialization

''' <summary>
''' A refund (tblDLRefund) as the V5 DLRefund proxy reads it and DLRefundViewModel edits it: the
''' fields of syncDLRefundModel, with its lines as dependants.
''' </summary>
Public Class DLRefundModel
    Inherits Xperios.Core.ListBaseModel

    Public Sub New()
        MyBase.New()
        ' Starts as an empty list so AddDLRefundLine can add without a null check.
        DLRefundLineModels = New List(Of DLRefundLineModel)
    End Sub

#Region "Model Properties"

    <DataMember>
    Public Property TransID As Guid = Guid.NewGuid

    <DataMember>
    Public Property TransNo As Integer = 0

    <DataMember>
    Public Property TransDate As Date = Date.Today

    <DataMember>
    Public Property TransValue As Decimal = 0

    <DataMember>
    Public Property Narrative As String = ""

    <DataMember>
    Public Property Debtor As Guid = Guid.Empty

    ''' <summary>
    ''' The invoice the refund pays back.
    ''' </summary>
    <DataMember>
    Public Property InvoiceTransID As Guid = Guid.Empty

    <DataMember>
    Public Property Status As String = ""

    <DataMember>
    Public Property CreatedBy As Guid = Guid.Empty

    <DataMember>
    Public Property AuthorisedDate As Date? = Nothing

    <DataMember>
    Public Property AuthorisedBy As Guid? = Nothing

    <DataMember>
    Public Property DLRefundLineModels As List(Of DLRefundLineModel)

#End Region

    ''' <summary>
    ''' Adds a line keyed to this refund and returns it.
    ''' </summary>
    Public Function AddDLRefundLine() As DLRefundLineModel
        Dim rtn As New DLRefundLineModel With {.TransID = TransID}
        DLRefundLineModels.Add(rtn)
        Return rtn
    End Function

End Class
