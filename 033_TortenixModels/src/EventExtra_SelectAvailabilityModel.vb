' Serializable row with an event extra's id and capacity; ExtraCount is nullable, so a missing
' count stays Nothing instead of reading as zero.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class EventExtra_SelectAvailabilityModel
  Inherits ListBaseModel

#Region " Properties "
  <DataMember> Public Property EventExtra As Guid = Guid.NewGuid
  <DataMember> Public Property Capacity As Integer = 0
  <DataMember> Public Property ExtraCount As Integer? = Nothing
#End Region

#Region " Functions "

#End Region

#Region " Subs "

#End Region

#Region " New "

#End Region

End Class
