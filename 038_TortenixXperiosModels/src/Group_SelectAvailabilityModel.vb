' Data holder, derived from ListBaseModel, pairing a group key with its capacity, over-capacity
' option and delegate counts. The constructor gives a fresh key and zero capacity.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class Group_SelectAvailabilityModel
    Inherits ListBaseModel

#Region "Properties"

    <DataMember()> Property GroupID As Guid
    <DataMember()> Property Capacity As Integer
    <DataMember()> Property OverCapacityOption As Byte
    ''' <summary>
    ''' Both counts start as Nothing, which keeps unknown apart from zero.
    ''' </summary>
    <DataMember()> Property ActiveDelegateCount As Integer?
    <DataMember()> Property WaitingDelegateCount As Integer?

#End Region

    Public Sub New()
        Me.GroupID = Guid.NewGuid
        Me.Capacity = 0
        Me.OverCapacityOption = 0

        Me.ActiveDelegateCount = Nothing
        Me.WaitingDelegateCount = Nothing
    End Sub
End Class
