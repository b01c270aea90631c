Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKQueryModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncQueryModel
    Inherits BaseModel

    <DataMember()>
    Public Property QueryID As Guid

    <DataMember()>
    Public Property QueryDsc As String

    <DataMember()>
    Public Property QueryFullDsc As String

    <DataMember()>
    Public Property Locked As Boolean

    <DataMember()>
    Public Property QuerySQL As String

    <DataMember()>
    Public Property Archive As Boolean


End Class
