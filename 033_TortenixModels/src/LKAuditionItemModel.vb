' Holds one item of an audition: its description, its position, its instructions and a set of
' Boolean switches. The Request flags mark what the item asks for, and the paired Mandatory flags
' mark whether that detail is required. The row key and the archive flag are exposed through
' ILKRowBaseModel, so code that works on generic rows can handle items too.
Imports Tortenix.Core

Public Class LKAuditionItemModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Property AuditionItem As System.Guid
    Public Property AuditionItemDsc As String
    Public Property Audition As System.Guid
    Public Property Position As Integer
    Public Property AuditionItemInstructions As String
    Public Property Mandatory As Boolean
    Public Property RequestGenre As Boolean
    Public Property RequestSubject As Boolean
    Public Property RequestSubjectLearningDuration As Boolean
    Public Property RequestExam As Boolean
    Public Property RequestLearningAt As Boolean
    ''' <summary>
    ''' Kept as a separate flag from RequestLearningAt, so any pairing between the two is left to
    ''' the code that uses the model.
    ''' </summary>
    Public Property RequestLearningAtMandatory As Boolean
    Public Property RequestTeacherName As Boolean
    Public Property RequestTeacherNameMandatory As Boolean
    Public Property RequestTimeSlot As Boolean
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' Returns AuditionItem, so the item key doubles as the row ID.
    ''' </summary>
    Public ReadOnly Property ID As System.Guid Implements ILKRowBaseModel.ID
        Get
            Return AuditionItem
        End Get
    End Property

End Class
