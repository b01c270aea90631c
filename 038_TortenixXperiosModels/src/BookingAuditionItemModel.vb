''' <summary>
''' Holds one audition item attached to a booking line as a serializable record, linked through
''' BookingLineID and AuditionItem. The optional details are nullable, so a missing genre, subject,
''' exam board, grade, year or learning duration is Nothing rather than Guid.Empty or 0. The
''' constructor gives each new record a fresh key and leaves every link and detail unset.
''' </summary>
Public Class BookingAuditionItemModel
    Inherits Xperios.Core.ListBaseModel

#Region "Public Methods"


    <Runtime.Serialization.DataMember()>
    Public Property BookingAuditionItem As Guid

    <Runtime.Serialization.DataMember()>
    Public Property BookingLineID As Guid

    <Runtime.Serialization.DataMember()>
    Public Property AuditionItem As Guid

    <Runtime.Serialization.DataMember()>
    Public Property Genre As Guid?

    <Runtime.Serialization.DataMember()>
    Public Property [Subject] As Guid?

    <Runtime.Serialization.DataMember()>
    Public Property ExamBoard As Guid?

    <Runtime.Serialization.DataMember()>
    Public Property ExamBoardGrade As Guid?

    <Runtime.Serialization.DataMember()>
    Public Property ExamBoardGradeCurrentEstimate As Guid?

    <Runtime.Serialization.DataMember()>
    Public Property ExamYear As Integer?

    <Runtime.Serialization.DataMember()>
    Public Property LearningDuration As Guid?

    <Runtime.Serialization.DataMember()>
    Public Property CurrentlyLearningAt As String

    <Runtime.Serialization.DataMember()>
    Public Property CurrentTeacherName As String

    Public Sub New()
        Me.BookingAuditionItem = Guid.NewGuid
        ' Guid.Empty marks both links as not yet set, since these two properties are not nullable.
        Me.BookingLineID = Guid.Empty
        Me.AuditionItem = Guid.Empty
        Me.Genre = Nothing
        Me.Subject = Nothing
        Me.ExamBoard = Nothing
        Me.ExamBoardGrade = Nothing
        Me.ExamBoardGradeCurrentEstimate = Nothing
        Me.ExamYear = Nothing
        Me.LearningDuration = Nothing
        ' The text fields start as Nothing, not as empty strings, so readers must allow for
        ' Nothing.
        Me.CurrentlyLearningAt = Nothing
        Me.CurrentTeacherName = Nothing
    End Sub


#End Region


End Class
