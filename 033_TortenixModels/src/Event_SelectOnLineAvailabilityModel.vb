' Serializable row describing an event for online listing: description, contact, cost, age range,
' dates, code and optional activity level and section ids.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class Event_SelectOnLineAvailabilityModel
  Inherits ListBaseModel

#Region " Properties "
  <DataMember> Public Property EventID As Guid = Guid.NewGuid
  <DataMember> Public Property EventDsc As String = ""
  <DataMember> Public Property ContactName As String = ""
  <DataMember> Public Property Cost As Decimal = 0
  <DataMember> Public Property FullDsc As String = ""
  ''' <summary>
  ''' The ages are Byte, so they range from 0 to 255, and both default to 0.
  ''' </summary>
  <DataMember> Public Property AgeFrom As Byte = 0
  <DataMember> Public Property AgeTo As Byte = 0
  <DataMember> Public Property StartDate As Date = Date.Now
  <DataMember> Public Property EndDate As Date = Date.Now
  <DataMember> Public Property EventCode As String = ""
  ''' <summary>
  ''' Nullable Guids let a missing level or section stay Nothing instead of Guid.Empty.
  ''' </summary>
  <DataMember> Public Property ActivityLevel As Guid? = Nothing
  <DataMember> Public Property ActivitySection As Guid? = Nothing
#End Region

#Region " Functions "

#End Region

#Region " Subs "

#End Region

#Region " New "

#End Region

End Class
