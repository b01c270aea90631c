' Records one pupil's sitting of an exam: fees, schedule, outcome and links to pupil, exam board
' and optional teacher by Guid.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class PupilExamModel
    Inherits ListBaseModel

    <DataMember()> Public Property PupilExam As Guid = Guid.NewGuid
    <DataMember()> Public Property ExamCode As String = ""
    <DataMember()> Public Property RetakeNo As Integer = 0
    ''' <summary>
    ''' Exam, accompanist and venue fees are kept as separate Decimal amounts, each starting at
    ''' zero.
    ''' </summary>
    <DataMember()> Public Property ExamFee As Decimal = 0D
    <DataMember()> Public Property AccompanistFee As Decimal = 0D
    <DataMember()> Public Property VenueFee As Decimal = 0D
    ''' <summary>
    ''' Date and time are separate nullable values; Nothing means not yet set.
    ''' </summary>
    <DataMember()> Public Property DateOfExam As Date? = Nothing
    <DataMember()> Public Property TimeOfExam As Date? = Nothing
    <DataMember()> Public Property Length As Integer = 0
    <DataMember()> Public Property Notes As String = ""
    <DataMember()> Public Property Accepted As Boolean = False
    <DataMember()> Public Property LevelAchieved As String = ""
    <DataMember()> Public Property LastLetter As Integer = 0
    <DataMember()> Public Property PupilID As Guid = Guid.Empty
    <DataMember()> Public Property ExamBoard As Guid = Guid.Empty
    ''' <summary>
    ''' Nothing when no teacher is linked.
    ''' </summary>
    <DataMember()> Public Property TeacherID As Guid? = Nothing
    <DataMember()> Public Property Grade As String = ""

End Class
