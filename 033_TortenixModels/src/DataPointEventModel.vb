' Records one serializable occurrence of a data point for a contact, carrying an integer value and
' an XML payload with three status flags. Each instance gets a new event ID, and its timestamp is
' taken at construction.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class DataPointEventModel
    Inherits ListBaseModel

    <DataMember> Public Property DataPointEvent As Guid
    <DataMember> Public Property DataPoint As Guid
    ''' <summary>
    ''' The brackets let the property share the DateTime type's name.
    ''' </summary>
    <DataMember> Public Property [DateTime] As DateTime
    <DataMember> Public Property ContactID As Guid
    <DataMember> Public Property DataValue As Integer
    <DataMember> Public Property DataXML As String
    <DataMember> Public Property DataXML_Modified As Boolean
    <DataMember> Public Property DataXML_Read As Boolean
    <DataMember> Public Property DataXML_Reading As Boolean

    Sub New()
        Me.DataPointEvent = Guid.NewGuid
        Me.DataPoint = Nothing
        Me.DateTime = DateTime.Now
        Me.ContactID = Nothing
        Me.DataValue = Nothing
        Me.DataXML = ""
        Me.DataXML_Modified = Nothing
        Me.DataXML_Read = Nothing
        Me.DataXML_Reading = Nothing
    End Sub

End Class
