' Stores a saved query as a record card: its descriptions, lock flag, SQL text and a list of
' predicates. The constructor gives a new QueryID and an empty list. AddQueryPredicate creates
' predicates linked back through QueryID. The overrides report QueryDsc, the fixed table name and
' QueryID.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class QueryModel : Inherits RecordCardBaseModel

#Region "Constructors"
    Public Sub New()
        MyBase.New()

        QueryID = System.Guid.NewGuid
        QueryDsc = ""
        QueryFullDsc = ""
        Locked = False
        QuerySQL = ""
        QuerySQL_Modified = False
        QuerySQL_Read = False
        QuerySQL_Reading = False
        Archive = False
        ' Built here so AddQueryPredicate can add to it right after construction.
        QueryPredicateModels = New List(Of QueryPredicateModel)
    End Sub
#End Region

#Region "Public Functions"

    Public Function AddQueryPredicate() As QueryPredicateModel
        Dim _QueryPredicate As New QueryPredicateModel
        ' The predicate gets a copy of the current QueryID, so if QueryID is later replaced,
        ' predicates already in the list still carry the earlier Guid.
        _QueryPredicate.QueryID = QueryID
        QueryPredicateModels.Add(_QueryPredicate)
        Return _QueryPredicate
    End Function
#End Region

#Region "Properties"

    <DataMember>
    Public Property QueryID As Guid
    <DataMember>
    Public Property QueryDsc As String
    <DataMember>
    Public Property QueryFullDsc As String
    <DataMember>
    Public Property Locked As Boolean
    <DataMember>
    Public Property QuerySQL As String
    <DataMember>
    Public Property QuerySQL_Modified As Boolean
    <DataMember>
    Public Property QuerySQL_Read As Boolean
    <DataMember>
    Public Property QuerySQL_Reading As Boolean

    <DataMember>
    Public Property QueryPredicateModels As List(Of QueryPredicateModel)

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return QueryDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblQuery"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return QueryID
        End Get
    End Property
#End Region

End Class
