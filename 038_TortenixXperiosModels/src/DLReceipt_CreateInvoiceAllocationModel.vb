' Carries an error number and message, which stay zero and empty unless assigned.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class DLReceipt_CreateInvoiceAllocationModel
    Inherits ListBaseModel

    <DataMember> Public Property ErrorNumber As Integer = 0
    <DataMember> Public Property ErrorMessage As String = ""

End Class
