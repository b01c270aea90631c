' Serializable record of one pupil exam, keyed by PupilExam and linked to PupilID, ExamBoard and
' an optional TeacherID, with fee, scheduling and result fields.
Imports System.Runtime.Serialization

Public Class syncPupilExamModel
	Inherits Tortenix.Xperios.Core.BaseModel
	<DataMember()>
	Public Property PupilExam As Guid
	<DataMember()>
	Public Property ExamCode As String
	<DataMember()>
	Public Property RetakeNo As Integer
	<DataMember()>
	Public Property ExamFee As Decimal
	<DataMember()>
	Public Property AccompanistFee As Decimal
	<DataMember()>
	Public Property VenueFee As Decimal
	''' <summary>
	''' Date and time are separate nullable values, so either one can be sent as Nothing while the
	''' other is set.
	''' </summary>
	<DataMember()>
	Public Property DateOfExam As Date?
	<DataMember()>
	Public Property TimeOfExam As Date?
	<DataMember()>
	Public Property Length As Integer
	<DataMember()>
	Public Property Notes As String
	<DataMember()>
	Public Property Accepted As Boolean
	<DataMember()>
	Public Property LevelAchieved As String
	<DataMember()>
	Public Property LastLetter As Integer
	<DataMember()>
	Public Property PupilID As Guid
	<DataMember()>
	Public Property ExamBoard As Guid
	<DataMember()>
	Public Property TeacherID As Guid?
	<DataMember()>
	Public Property Grade As String
End Class
