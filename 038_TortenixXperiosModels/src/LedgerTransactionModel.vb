' Implements ILedgerTransactionModel on the list base model, marks each property as a data member
' and gives each one an initial value.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LedgerTransactionModel
    Inherits ListBaseModel
    Implements ILedgerTransactionModel
    
    <DataMember>
    Public Property TransType As Integer = 0 Implements ILedgerTransactionModel.TransType
    <DataMember>
    Public Property TransID As Guid = Guid.Empty Implements ILedgerTransactionModel.TransID
    <DataMember>
    Public Property TransDate As DateTime = DateTime.Now Implements ILedgerTransactionModel.TransDate
    <DataMember>
    Public Property Status As String = "" Implements ILedgerTransactionModel.Status
    <DataMember>
    Public Property Narrative As String = "" Implements ILedgerTransactionModel.Narrative
    
End Class
