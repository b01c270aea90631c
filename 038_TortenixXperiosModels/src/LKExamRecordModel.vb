' Describes one passed exam for a pupil. PupilID and DatePassed are non-nullable values, while
' board, grade, subject, teacher, activity and the applicant, tuition or group-member rows the
' record relates to are optional Guid links. ILKRowBaseModel reads the ExamRecord key as ID.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKExamRecordModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember()>
    Public Property ExamRecord As Guid
    <DataMember()>
    Public Property PupilID As Guid
    <DataMember()>
    Public Property ExamCode As String
    <DataMember()>
    Public Property DatePassed As Date
    ''' <summary>
    ''' The nullable Guid links below may each be Nothing independently; nothing in this class
    ''' requires any of them to be set.
    ''' </summary>
    <DataMember()>
    Public Property TuitionApplicant As Guid?
    <DataMember()>
    Public Property GroupMemberID As Guid?
    <DataMember()>
    Public Property ExamSessionApplicant As Guid?
    <DataMember()>
    Public Property ExamBoard As Guid?
    <DataMember()>
    Public Property ExamBoardGrade As Guid?
    <DataMember()>
    Public Property ExamBoardSubject As Guid?
    <DataMember()>
    Public Property LevelAchieved As String
    <DataMember()>
    Public Property TeacherID As Guid?
    <DataMember()>
    Public Property Activity As Guid?
    <DataMember()>
    Public Property Subject As Guid?
    <DataMember()>
    Public Property Notes As String
    ''' <summary>
    ''' Archive lacks the DataMember attribute that every other stored property here carries.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ExamRecord
        End Get
    End Property
End Class
