' Links a centre to an exam board as one lookup row; ID returns the ExamBoardCentre key, and
' ExamBoard holds the board's key.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKExamBoardCentreModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property ExamBoardCentre As Guid

    <DataMember>
    Public Property ExamBoardCentreDsc As String

    <DataMember>
    Public Property ExamBoard As Guid

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ExamBoardCentre
        End Get
    End Property

End Class
