Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKSubjectModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncSubjectModel
    Inherits BaseModel

    <DataMember()>
    Public Property Subject As Guid

    <DataMember()>
    Public Property SubjectDsc As String

    <DataMember()>
    Public Property SubjectImage As Guid?

    <DataMember()>
    Public Property Archive As Boolean


End Class
