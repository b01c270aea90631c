Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKSchoolCategoryModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncSchoolCategoryModel
    Inherits BaseModel

    <DataMember()>
    Public Property SchoolCategory As Guid

    <DataMember()>
    Public Property SchoolCategoryDsc As String

    <DataMember()>
    Public Property Archive As Boolean


End Class
