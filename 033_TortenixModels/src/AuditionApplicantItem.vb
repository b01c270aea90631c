' Defines two pairs of models, one for audition applicant items and one for their time slots. In
' each pair, the sync class marks every property with DataMember for data contract serialization.
' The LK class carries the same properties without those attributes, adds an Archive flag, and
' exposes its own key Guid as ID through ILKRowBaseModel.
Imports System.Runtime.Serialization

Public Class syncAuditionApplicantItemModel
    Inherits Xperios.Core.BaseModel
    <DataMember()> Public Property AuditionApplicantItem As System.Guid
    <DataMember()> Public Property AuditionApplicant As System.Guid
    <DataMember()> Public Property AuditionItem As System.Guid
    ''' <summary>
    ''' Genre through LearningDuration are Nullable, so they can be left unset. The three key Guids
    ''' and ExamYear always hold a value, defaulting to Guid.Empty or 0.
    ''' </summary>
    <DataMember()> Public Property Genre As System.Nullable(Of System.Guid)
    <DataMember()> Public Property [Subject] As System.Nullable(Of System.Guid)
    <DataMember()> Public Property ExamBoard As System.Nullable(Of System.Guid)
    <DataMember()> Public Property ExamBoardGrade As System.Nullable(Of System.Guid)
    <DataMember()> Public Property ExamBoardGradeCurrentEstimate As System.Nullable(Of System.Guid)
    <DataMember()> Public Property ExamYear As Integer
    <DataMember()> Public Property LearningDuration As System.Nullable(Of System.Guid)
    <DataMember()> Public Property CurrentlyLearningAt As String
    <DataMember()> Public Property CurrentTeacherName As String

End Class

Public Class LKAuditionApplicantItemModel
    Inherits Xperios.Core.BaseModel
    Implements ILKRowBaseModel
    Public Property AuditionApplicantItem As System.Guid
    Public Property AuditionApplicant As System.Guid
    Public Property AuditionItem As System.Guid
    Public Property Genre As System.Nullable(Of System.Guid)
    Public Property [Subject] As System.Nullable(Of System.Guid)
    Public Property ExamBoard As System.Nullable(Of System.Guid)
    Public Property ExamBoardGrade As System.Nullable(Of System.Guid)
    Public Property ExamBoardGradeCurrentEstimate As System.Nullable(Of System.Guid)
    Public Property ExamYear As Integer
    Public Property LearningDuration As System.Nullable(Of System.Guid)
    Public Property CurrentlyLearningAt As String
    Public Property CurrentTeacherName As String

    ''' <summary>
    ''' Archive exists only on this class and not on syncAuditionApplicantItemModel, so it is not
    ''' carried through DataMember serialization of that model.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' ID has no backing field and returns AuditionApplicantItem, so any change to
    ''' AuditionApplicantItem is seen at once through ILKRowBaseModel.ID.
    ''' </summary>
    Public ReadOnly Property ID As System.Guid Implements ILKRowBaseModel.ID
        Get
            Return AuditionApplicantItem
        End Get
    End Property
End Class

Public Class syncAuditionApplicantItemTimeSlotModel
    Inherits Xperios.Core.BaseModel
    ''' <summary>
    ''' Links one AuditionItemTimeSlot Guid to one AuditionApplicantItem Guid under its own
    ''' AuditionApplicantItemTimeSlot key.
    ''' </summary>
    <DataMember()> Public Property AuditionApplicantItemTimeSlot As System.Guid
    <DataMember()> Public Property AuditionItemTimeSlot As System.Guid
    <DataMember()> Public Property AuditionApplicantItem As System.Guid
End Class
Public Class LKAuditionApplicantItemTimeSlotModel
    Inherits Xperios.Core.BaseModel
    Implements ILKRowBaseModel
    Public Property AuditionApplicantItemTimeSlot As System.Guid
    Public Property AuditionItemTimeSlot As System.Guid
    Public Property AuditionApplicantItem As System.Guid

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' Like the item model, ID returns AuditionApplicantItemTimeSlot rather than either linked
    ''' Guid.
    ''' </summary>
    Public ReadOnly Property ID As System.Guid Implements ILKRowBaseModel.ID
        Get
            Return AuditionApplicantItemTimeSlot
        End Get
    End Property
End Class
