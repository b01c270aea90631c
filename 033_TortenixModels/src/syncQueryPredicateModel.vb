Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKQueryPredicateModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncQueryPredicateModel
    Inherits BaseModel

    <DataMember()>
    Public Property QueryPredicateID As Guid

    <DataMember()>
    Public Property QueryPredicateDsc As String

    <DataMember()>
    Public Property QueryPredicate As String

    <DataMember()>
    Public Property QueryID As Guid


End Class
