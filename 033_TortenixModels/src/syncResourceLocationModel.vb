Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKResourceLocationModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncResourceLocationModel
    Inherits BaseModel

    <DataMember()>
    Public Property ResourceLocation As Guid

    <DataMember()>
    Public Property ResourceLocationDsc As String

    <DataMember()>
    Public Property Archive As Boolean


End Class
