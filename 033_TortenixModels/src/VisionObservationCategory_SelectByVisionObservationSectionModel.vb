' Carries one observation category of a section as a serializable list item, adding the number of
' answered questions to the stored category fields.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class VisionObservationCategory_SelectByVisionObservationSectionModel
  Inherits ListBaseModel

#Region "DTO"

  <DataMember>
  Public Property VisionObservationCategory As Guid = Guid.NewGuid

  <DataMember>
  Public Property VisionObservationCategoryDsc As String = ""

  <DataMember>
  Public Property VisionObservationCategoryNo As Byte = 0

  <DataMember>
  Public Property VisionObservationSection As Guid = Guid.Empty

  <DataMember>
  Public Property CategoryExplanation As String = ""

  ''' <summary>
  ''' Both question counts are Byte, so each holds only 0 to 255.
  ''' </summary>
  <DataMember>
  Public Property NoOfQuestions As Byte = 0

  <DataMember>
  Public Property Archive As Boolean = False

#End Region

#Region "Additional properties"

  <DataMember>
  Public Property NoOfQuestionsAnswered As Byte = 0

#End Region


End Class
