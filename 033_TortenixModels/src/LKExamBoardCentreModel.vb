' Holds one exam board centre lookup row and exposes it through the ILKRowBaseModel ID and Archive
' members.
Imports Tortenix.Core

Public Class LKExamBoardCentreModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Property ExamBoardCentre As Guid

    Public Property ExamBoardCentreDsc As String
    Public Property ExamBoard As Guid
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' ID simply mirrors the ExamBoardCentre key.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ExamBoardCentre
        End Get
    End Property
End Class
