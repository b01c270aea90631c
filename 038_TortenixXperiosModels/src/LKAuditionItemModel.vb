' Describes one item of an audition, keyed by AuditionItem and tied to its audition through the
' Audition Guid. It carries text, an ordering Position and a set of Boolean flags. ID returns
' AuditionItem so generic ILKRowBaseModel code can address the row. The Request flags share their
' names with fields of LKAuditionApplicantItemModel, such as Genre, Subject, LearningDuration,
' CurrentlyLearningAt and CurrentTeacherName, which hold an applicant's answers for the item.
Imports Tortenix.Xperios.Core

Public Class LKAuditionItemModel : Inherits BaseModel : Implements ILKRowBaseModel

    Public Sub New()
        'default parameterless constructor for deserialisation
    End Sub

    'this NEEDS to be implemented with the individual ID field for the row when the interface Is implemented.
Public Overloads ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return AuditionItem
        End Get
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property AuditionItem As Guid
    <System.Runtime.Serialization.DataMember()>
    Public Property AuditionItemDsc As String
    <System.Runtime.Serialization.DataMember()>
    Public Property Audition As Guid
    ''' <summary>
    ''' Position is a plain Integer, so an item that never had it set reads 0, and two items can
    ''' hold the same value.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()>
    Public Property Position As Integer
    <System.Runtime.Serialization.DataMember()>
    Public Property AuditionItemInstructions As String
    <System.Runtime.Serialization.DataMember()>
    Public Property Mandatory As Boolean
    <System.Runtime.Serialization.DataMember()>
    Public Property RequestGenre As Boolean
    <System.Runtime.Serialization.DataMember()>
    Public Property RequestSubject As Boolean
    <System.Runtime.Serialization.DataMember()>
    Public Property RequestSubjectLearningDuration As Boolean
    <System.Runtime.Serialization.DataMember()>
    Public Property RequestExam As Boolean
    <System.Runtime.Serialization.DataMember()>
    Public Property RequestLearningAt As Boolean
    ''' <summary>
    ''' Each Mandatory flag is a separate Boolean from its Request flag, so a pair can be set as not
    ''' requested yet mandatory; nothing in this class ties the two together.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()>
    Public Property RequestLearningAtMandatory As Boolean
    <System.Runtime.Serialization.DataMember()>
    Public Property RequestTeacherName As Boolean
    <System.Runtime.Serialization.DataMember()>
    Public Property RequestTeacherNameMandatory As Boolean
    <System.Runtime.Serialization.DataMember()>
    Public Property RequestTimeSlot As Boolean


    ''' <summary>
    ''' As in LKAuditionApplicantItemModel, Archive has no DataMember attribute while every other
    ''' property here has one.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
End Class
