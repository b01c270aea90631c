' Exposes a pupil's exam entry over a settable LKPupilExamModel. PupilID and ExamBoard are
' required Guids and TeacherID is optional, with three separate Decimal fees.
Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the PupilExam View Model
''' </summary>
Public Interface ILKPupilExamViewModel
    Inherits ILKBaseViewModel

    Property LKPupilExamModel As LKPupilExamModel

    ReadOnly Property ExamCode As String

    ReadOnly Property RetakeNo As Integer

    ReadOnly Property ExamFee As Decimal

    ReadOnly Property AccompanistFee As Decimal

    ReadOnly Property VenueFee As Decimal

    ''' <summary>
    ''' The exam's date and time are held as two separate nullable DateTime values.
    ''' </summary>
    ReadOnly Property DateOfExam As DateTime?

    ReadOnly Property TimeOfExam As DateTime?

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
