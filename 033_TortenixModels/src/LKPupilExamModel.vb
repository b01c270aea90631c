' Holds one pupil exam record as a row model, with fees, scheduling, outcome and links to the
' pupil, exam board and optional teacher; the row ID is read from PupilExam rather than stored on
' its own.
Imports Tortenix.Core

Public Class LKPupilExamModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Property PupilExam As Guid
    ''' <summary>
    ''' Read-only and backed by PupilExam, so setting PupilExam is the only way to change the row
    ''' ID.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return PupilExam
        End Get
    End Property

    Public Property ExamCode As String
    Public Property RetakeNo As Integer
    Public Property ExamFee As Decimal
    Public Property AccompanistFee As Decimal
    Public Property VenueFee As Decimal
    Public Property DateOfExam As Date?
    Public Property TimeOfExam As Date?
    Public Property Length As Integer
    Public Property Notes As String
    Public Property Accepted As Boolean
    Public Property LevelAchieved As String
    Public Property LastLetter As Integer
    Public Property PupilID As Guid
    Public Property ExamBoard As Guid
    Public Property TeacherID As Guid?
    Public Property Grade As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

End Class
