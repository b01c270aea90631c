Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKRelationshipTypeModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncRelationshipTypeModel
    Inherits BaseModel

    <DataMember()>
    Public Property RelationshipType As Guid

    <DataMember()>
    Public Property RelationshipTypeDsc As String

    <DataMember()>
    Public Property Archive As Boolean

    <DataMember()>
    Public Property Position As Integer

    <DataMember()>
    Public Property ParentGuardianCarer As Boolean

    <DataMember()>
    Public Property IncludeInCorrespondence As Boolean


End Class
