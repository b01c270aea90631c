' Represents one grade tied to an exam board as a lookup row, with ID read straight from
' ExamBoardGrade and ExamBoard holding the board's key.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKExamBoardGradeModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property ExamBoardGrade As Guid

    <DataMember>
    Public Property ExamBoardGradeDsc As String

    <DataMember>
    Public Property ExamBoard As Guid

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ExamBoardGrade
        End Get
    End Property

End Class
