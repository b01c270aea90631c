' Serializable lookup row for one event. It holds titles and codes with DisplayName captions, Guid
' keys for type, level and period, a list of category Guids and nested schedule rows, so one
' object carries an event together with its sessions.
Imports System.ComponentModel
Imports System.Runtime.Serialization

<DataContract, Serializable>
Public Class dtoEventLookup : Inherits Manager.DataObject.DataObjectLookupRowBase

#Region " Properties "

    <DataMember>
    Public Overrides Property ID As Guid?
    <DataMember>
    Public Property EventImage As Guid?

    <DataMember, DisplayName("Event Title")>
    Public Property Title As String

    <DataMember, DisplayName("Event Short Description")>
    Public Property ShortDsc As String

    <DataMember, DisplayName("Event Code")>
    Public Property EventCode As String

    <DataMember>
    Public Property EventType As Guid

    <DataMember>
    Public Property EventLevel As Guid

    <DataMember>
    Public Property EventPeriod As Guid

    ''' <summary>
    ''' Auto-property with no initializer, so it stays Nothing until a caller assigns a list. Check
    ''' it before iterating.
    ''' </summary>
    <DataMember>
    Public Property EventSchedules As List(Of dtoEventScheduleLookup)

    <DataMember>
    Public Property EventCategories As List(Of Guid)

    <DataMember>
    Public Property Archive As Boolean

#End Region

End Class
