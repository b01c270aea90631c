' Carries the same exam board centre fields as the lookup model, each marked DataMember, but
' without the ILKRowBaseModel members.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncExamBoardCentreModel
    Inherits BaseModel

    <DataMember>
    Public Property ExamBoardCentre As Guid

    <DataMember>
    Public Property ExamBoardCentreDsc As String

    <DataMember>
    Public Property ExamBoard As Guid

    <DataMember>
    Public Property Archive As Boolean
End Class
