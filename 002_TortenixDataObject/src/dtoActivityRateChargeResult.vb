' Carries the result of one charge calculation in a serializable contract: amount, charge type,
' narrative, calculation text and success flag.
Imports System.Runtime.Serialization


<DataContract()>
Public Class dtoActivityRateChargeResult

  <DataMember()>
  Public Property Charge As Decimal
  <DataMember()>
  Public Property ChargeType As String
  <DataMember()>
  Public Property Narrative As String
  <DataMember()>
  Public Property CalculationDsc As String
  <DataMember()>
  Public Property Successful As Boolean


End Class
