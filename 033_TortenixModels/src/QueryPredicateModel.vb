' Holds one predicate's description and text with the QueryID of its owning query, which stays
' Guid.Empty until QueryModel.AddQueryPredicate or a caller assigns it.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class QueryPredicateModel : Inherits ListBaseModel

#Region "Constructors"
    Public Sub New()
        MyBase.New()

        QueryPredicateID = System.Guid.NewGuid
        QueryPredicateDsc = ""
        QueryPredicate = ""
        QueryID = System.Guid.Empty

    End Sub
#End Region

#Region "Properties"

    <DataMember>
    Public Property QueryPredicateID As Guid
    <DataMember>
    Public Property QueryPredicateDsc As String
    <DataMember>
    Public Property QueryPredicate As String
    <DataMember>
    Public Property QueryID As Guid

#End Region

End Class
