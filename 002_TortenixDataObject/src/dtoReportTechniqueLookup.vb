' Serializable lookup row for a report technique, carrying its own description and its category's
' description side by side with display labels, plus an archive flag.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable> <DataContract()>
Public Class dtoReportTechniqueLookup
    Inherits DataObjectLookupRowBase

    <DataMember> Public Overrides Property ID As Guid?
    <DataMember> <DisplayName("Technique Description")> Public Property TechniqueDsc As String
    <DataMember> <DisplayName("Category Description")> Public Property CategoryDsc As String
    <DataMember> Public Property Archive As Boolean
End Class
