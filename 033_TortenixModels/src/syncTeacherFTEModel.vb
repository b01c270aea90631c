Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKTeacherFTEModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncTeacherFTEModel
    Inherits BaseModel

    <DataMember()>
    Public Property TeacherFTE As Guid

    <DataMember()>
    Public Property TeacherID As Guid

    <DataMember()>
    Public Property FTEDate As Date

    <DataMember()>
    Public Property FTE As Single


End Class
