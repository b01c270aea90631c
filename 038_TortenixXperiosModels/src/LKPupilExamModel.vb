' Holds one pupil's exam entry (fees, schedule, result and the linked pupil, board and teacher) as
' a serializable row model, and exposes its PupilExam key through ILKRowBaseModel's ID.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKPupilExamModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region " Properties "

    <DataMember>
    Public Property PupilExam As Guid

    <DataMember>
    Public Property ExamCode As String

    <DataMember>
    Public Property RetakeNo As Integer

    <DataMember>
    Public Property ExamFee As Decimal

    <DataMember>
    Public Property AccompanistFee As Decimal

    <DataMember>
    Public Property VenueFee As Decimal

    ''' <summary>
    ''' Date and time of the exam are kept as two separate nullable values, so either can be unset.
    ''' </summary>
    <DataMember>
    Public Property DateOfExam As Date?

    <DataMember>
    Public Property TimeOfExam As Date?

    <DataMember>
    Public Property Length As Integer

    <DataMember>
    Public Property Notes As String

    <DataMember>
    Public Property Accepted As Boolean

    <DataMember>
    Public Property LevelAchieved As String

    <DataMember>
    Public Property LastLetter As Integer

    <DataMember>
    Public Property PupilID As Guid

    <DataMember>
    Public Property ExamBoard As Guid

    ''' <summary>
    ''' Nullable, unlike PupilID and ExamBoard, so an entry may have no teacher.
    ''' </summary>
    <DataMember>
    Public Property TeacherID As Guid?

    <DataMember>
    Public Property Grade As String

    ''' <summary>
    ''' IgnoreDataMember keeps Archive out of serialized data.
    ''' </summary>
    <IgnoreDataMember>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    <IgnoreDataMember>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            ' ID is not stored separately, so changing PupilExam changes ID.
            Return Me.PupilExam
        End Get
    End Property

#End Region

End Class
