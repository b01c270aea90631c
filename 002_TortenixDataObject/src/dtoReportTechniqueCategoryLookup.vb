' Serializable lookup row for a technique category: a nullable Guid key overriding the base ID, a
' labelled description and an archive flag.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable> <DataContract()>
Public Class dtoReportTechniqueCategoryLookup
    Inherits DataObjectLookupRowBase

    <DataMember> Public Overrides Property ID As Guid?
    <DataMember> <DisplayName("Category Description")> Public Property CategoryDsc As String
    <DataMember> Public Property Archive As Boolean
End Class
