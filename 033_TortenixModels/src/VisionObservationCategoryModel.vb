' Describes one category of a vision observation form: a numbered, explained grouping that sits
' under a section through the VisionObservationSection key. The three overrides give the inherited
' record-card base this category's description, table name and key.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class VisionObservationCategoryModel
    Inherits RecordCardBaseModel

    <DataMember> Public Property VisionObservationCategory As Guid
    <DataMember> Public Property VisionObservationCategoryDsc As String
    <DataMember> Public Property VisionObservationCategoryNo As Byte
    <DataMember> Public Property CategoryExplanation As String
    ''' <summary>
    ''' Stored as a Byte, so the question count can only run from 0 to 255.
    ''' </summary>
    <DataMember> Public Property NoOfQuestions As Byte
    <DataMember> Public Property VisionObservationSection As Guid

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return VisionObservationCategoryDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblVisionObservationCategory"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return VisionObservationCategory
        End Get
    End Property

    Sub New()

        VisionObservationCategory = Guid.NewGuid
        VisionObservationCategoryDsc = ""
        VisionObservationCategoryNo = 0
        CategoryExplanation = ""
        NoOfQuestions = 0
        ' Guid.Empty until the category is placed in a section.
        VisionObservationSection = Guid.Empty
        Archive = False

    End Sub

End Class
