Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKRemissionModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncRemissionModel
    Inherits BaseModel

    <DataMember()>
    Public Property Remission As Guid

    <DataMember()>
    Public Property RemissionDsc As String

    <DataMember()>
    Public Property RemissionType As String

    <DataMember()>
    Public Property RemissionValue As Single

    <DataMember()>
    Public Property Archive As Boolean


End Class
