' Serializable row with an event's capacity, threshold and over-capacity option, plus its active
' and waiting delegate counts.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class Event_SelectAvailabilityModel
  Inherits ListBaseModel

#Region " Properties "
  <DataMember> Public Property EventID As Guid = Guid.NewGuid
  <DataMember> Public Property Capacity As Integer = 0
  <DataMember> Public Property Threshold As Integer = 0
  <DataMember> Public Property OverCapacityOption As Byte = 0
  ''' <summary>
  ''' Both counts default to Nothing, which keeps "not supplied" distinct from a count of 0.
  ''' </summary>
  <DataMember> Public Property ActiveDelegateCount As Integer? = Nothing
  <DataMember> Public Property WaitingDelegateCount As Integer? = Nothing
#End Region

#Region " Functions "

#End Region

#Region " Subs "

#End Region

#Region " New "

#End Region

End Class
