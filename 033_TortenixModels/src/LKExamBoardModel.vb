' Holds one exam board lookup row with its name and archive flag.
Imports Tortenix.Core

Public Class LKExamBoardModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Property ExamBoard As Guid
    Public Property ExamBoardName As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' ID returns the ExamBoard key.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ExamBoard
        End Get
    End Property
End Class
