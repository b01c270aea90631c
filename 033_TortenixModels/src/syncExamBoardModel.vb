' Mirrors the exam board lookup fields as DataMember properties, without implementing
' ILKRowBaseModel.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncExamBoardModel
    Inherits BaseModel

    <DataMember>
    Public Property ExamBoard As Guid
    <DataMember>
    Public Property ExamBoardName As String

    <DataMember>
    Public Property Archive As Boolean
End Class
