Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKResourceCategoryModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncResourceCategoryModel
    Inherits BaseModel

    <DataMember()>
    Public Property ResourceCategory As Guid

    <DataMember()>
    Public Property ResourceCategoryDsc As String

    <DataMember()>
    Public Property ResourceCategoryType As String

    <DataMember()>
    Public Property Archive As Boolean


End Class
