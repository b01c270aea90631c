Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKExamBoardModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property ExamBoard As Guid

    <DataMember>
    Public Property ExamBoardName As String

    ''' <summary>
    ''' Nullable, so Nothing stays distinct from a board that has zero grades.
    ''' </summary>
    <DataMember>
    Public Property GradeCnt As Integer? 'This is not a field, it is counted via the database by selecting all associated Exam Board grades and counted from there. Cannot manually change the number of grades used on an exam board.

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' Has no setter, so changing ExamBoard is the only way to change this row's ID.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ExamBoard
        End Get
    End Property

End Class
