Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKTeacherQualificationModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncTeacherQualificationModel
    Inherits BaseModel

    <DataMember()>
    Public Property TeacherQualification As Guid

    <DataMember()>
    Public Property TeacherID As Guid

    <DataMember()>
    Public Property QualificationDsc As String


End Class
