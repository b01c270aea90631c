' Describes a pupil exam view-model: a settable LKPupilExamModel plus read-only exam details,
' references to the pupil, the exam board and an optional teacher, and the result fields. Nothing
' can be written except the model itself.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "one-to-many" LK model.
''' </summary>
Public Interface ILKPupilExamViewModel
    Inherits ILKBaseViewModel

    Property LKPupilExamModel As LKPupilExamModel
    ReadOnly Property ExamCode As String
    ReadOnly Property RetakeNo As Integer
    ''' <summary>
    ''' The three fees are Decimal, so money values keep exact decimal precision.
    ''' </summary>
    ReadOnly Property ExamFee As Decimal
ReadOnly Property AccompanistFee As Decimal
ReadOnly Property VenueFee As Decimal
ReadOnly Property DateOfExam As Date?
    ReadOnly Property TimeOfExam As Date?
    ReadOnly Property Length As Integer
    ReadOnly Property Notes As String
ReadOnly Property Accepted As Boolean
ReadOnly Property LevelAchieved As String
    ReadOnly Property LastLetter As Integer
    ReadOnly Property PupilID As Guid
    ReadOnly Property ExamBoard As Guid
    ReadOnly Property TeacherID As Guid?
    ReadOnly Property Grade As String
End Interface
