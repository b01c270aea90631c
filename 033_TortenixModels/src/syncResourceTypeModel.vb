Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKResourceTypeModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncResourceTypeModel
    Inherits BaseModel

    <DataMember()>
    Public Property ResourceType As Guid

    <DataMember()>
    Public Property ResourceTypeDsc As String

    <DataMember()>
    Public Property ResourceGroup As Guid

    <DataMember()>
    Public Property Archive As Boolean


End Class
