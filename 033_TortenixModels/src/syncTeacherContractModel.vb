Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKTeacherContractModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncTeacherContractModel
    Inherits BaseModel

    <DataMember()>
    Public Property TeacherContract As Guid

    <DataMember()>
    Public Property TeacherContractDsc As String

    <DataMember()>
    Public Property Archive As Boolean


End Class
