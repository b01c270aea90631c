' Holds one row of a delegate listing looked up by contact: the delegate's ids, application
' details, the linked event and name fields for the debtor, booker and pupil. It is a
' ListBaseModel subclass with serializable properties and no behaviour of its own.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class EventDelegate_SelectByContactModel
  Inherits ListBaseModel

#Region " Properties "
  ''' <summary>
  ''' Each new instance gets a fresh random Guid here, while the other id fields start at Guid.Empty
  ''' until filled.
  ''' </summary>
  <DataMember> Public Property EventDelegate As Guid = Guid.NewGuid
  <DataMember> Public Property PupilId As Guid = Guid.Empty
  <DataMember> Public Property Debtor As Guid = Guid.Empty
  <DataMember> Public Property Booker As Guid = Guid.Empty
  <DataMember> Public Property Status As String = ""
  ''' <summary>
  ''' Date.Now is read as each instance is built, so an unfilled date holds creation time rather
  ''' than an empty value.
  ''' </summary>
  <DataMember> Public Property ApplicationDateTime As Date = Date.Now
  <DataMember> Public Property ApplicationRef As String = ""
  <DataMember> Public Property EventID As Guid = Guid.Empty
  <DataMember> Public Property EventStatus As String = ""
  <DataMember> Public Property EventDsc As String = ""
  <DataMember> Public Property StartDate As Date = Date.Now
  <DataMember> Public Property EndDate As Date = Date.Now
  <DataMember> Public Property DebtorTitle As String = ""
  <DataMember> Public Property DebtorFirstName As String = ""
  <DataMember> Public Property DebtorLastName As String = ""
  <DataMember> Public Property DebtorContactName As String = ""
  <DataMember> Public Property DebtorIndividual As Boolean = False
  <DataMember> Public Property BookerTitle As String = ""
  <DataMember> Public Property BookerFirstName As String = ""
  <DataMember> Public Property BookerLastName As String = ""
  <DataMember> Public Property PupilFirstName As String = ""
  <DataMember> Public Property PupilLastName As String = ""
#End Region

#Region " Functions "

#End Region

#Region " Subs "

#End Region

#Region " New "

#End Region

End Class
