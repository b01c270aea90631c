' Serializable VAT code lookup row carrying an ID, a rate, a description and an archive flag, all
' exposed as data-contract members.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Runtime.Serialization
<Serializable()>
<DataContract()>
Public Class dtoVatCodeLookup
  Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase


  <DataMember()> _
  Public Overrides Property ID As Guid?


  <DataMember()> _
  Public Property VatRate As Double

  <DataMember()> _
  <ComponentModel.DisplayName("VAT Code Description")> _
  Public Property VatCodeDsc As String

  <DataMember()> _
  Public Property Archive As Boolean

End Class
