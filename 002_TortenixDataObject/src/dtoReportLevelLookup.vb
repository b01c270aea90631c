' Serializable lookup row for a report level, exposing ID, description and position through
' ISortableLookup, plus a colour and an archive flag.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable()> <DataContract()>
Public Class dtoReportLevelLookup
    Inherits DataObjectLookupRowBase

    Implements ISortableLookup

    ''' <summary>
    ''' Overrides the base key and also serves as ISortableLookup.RecordID, so one value backs both.
    ''' </summary>
    <DataMember> Public Overrides Property ID As Guid? Implements ISortableLookup.RecordID

    <DataMember> <DisplayName("Level Description")> Public Property RecordDsc As String Implements ISortableLookup.RecordDsc
    <DataMember> Public Property Position As Short Implements ISortableLookup.Position
    <DataMember> <DisplayName("Colour")> Public Property Colour As String
    <DataMember> Public Property Archive As Boolean

End Class
