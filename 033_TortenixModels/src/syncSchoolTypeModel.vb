Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKSchoolTypeModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncSchoolTypeModel
    Inherits BaseModel

    <DataMember()>
    Public Property SchoolType As Guid

    <DataMember()>
    Public Property SchoolTypeDsc As String

    <DataMember()>
    Public Property Archive As Boolean


End Class
