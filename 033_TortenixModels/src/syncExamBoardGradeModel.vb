' Mirrors the exam board grade lookup fields as DataMember properties, without the ILKRowBaseModel
' ID or interface-bound Archive.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncExamBoardGradeModel
    Inherits BaseModel

    <DataMember>
    Public Property ExamBoardGrade As Guid
    <DataMember>
    Public Property ExamBoardGradeDsc As String
    <DataMember>
    Public Property ExamBoard As Guid
    <DataMember>
    Public Property Archive As Boolean
End Class
