' Holds one exam board grade lookup row, linked to its board by the ExamBoard key.
Imports Tortenix.Core

Public Class LKExamBoardGradeModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Property ExamBoardGrade As Guid
    Public Property ExamBoardGradeDsc As String
    Public Property ExamBoard As Guid
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' ID returns ExamBoardGrade, so callers using the interface read this key.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ExamBoardGrade
        End Get
    End Property
End Class
