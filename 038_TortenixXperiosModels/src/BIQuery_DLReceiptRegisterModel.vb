' Holds one row of a receipt register query result as flat properties on top of BIQueryBaseModel,
' each marked DataMember. The class has no logic of its own, only defaults.
Imports System.Runtime.Serialization
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core

Public Class BIQuery_DLReceiptRegisterModel
    Inherits BIQueryBaseModel

#Region "Model"

    <DataMember()>
    Public Property TransID As Guid = Guid.NewGuid
    <DataMember()>
    Public Property TransNo As Integer = 0
    <DataMember()>
    Public Property TransDate As Date = Date.Now
    <DataMember()>
    Public Property TransValue As Decimal = 0
    <DataMember()>
    Public Property ReceiptType As Byte = 0
    <DataMember()>
    Public Property ReceiptTypeDsc As String = Nothing
    <DataMember()>
    Public Property Narrative As String = ""
    <DataMember()>
    Public Property ChequeNo As String = ""
    <DataMember()>
    Public Property Debtor As Guid = Guid.Empty
    <DataMember()>
    Public Property ContactName As String = ""
    <DataMember()>
    Public Property FirstName As String = ""
    <DataMember()>
    Public Property AccountNo As String = ""
    <DataMember()>
    Public Property InvoiceTransID As Guid = Guid.Empty
    <DataMember()>
    Public Property PaySlipNo As String = ""
    <DataMember()>
    Public Property PaySlipDate As Date? = Nothing
    <DataMember()>
    Public Property AllocatedToInvoice As Integer? = Nothing


#End Region

End Class
