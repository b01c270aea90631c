' Mirrors the change request model for a withdrawal request, with the date and info fields named
' LeaveRequest instead.
Imports Newtonsoft.Json
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class ServiceType_WithdrawalRequestTaskModel
  Inherits ListBaseModel

#Region " Class properties "
  <DataMember()> Public Property ServiceTypeCategory As Integer = 0
  <DataMember()> Public Property ServiceType As Guid = Guid.Empty
  <DataMember()> Public Property ID As Guid = Guid.Empty
  <DataMember()> Public Property ActivityDsc As String = ""
  ''' <summary>
  ''' Stays Nothing until assigned, so a caller must check HasValue before reading the date.
  ''' </summary>
  <DataMember()> Public Property LeaveRequestDate As Date?
  <DataMember()> Public Property LeaveRequestInfo As String = ""
  <DataMember()> Public Property FirstName As String = ""
  <DataMember()> Public Property LastName As String = ""

#End Region

End Class
