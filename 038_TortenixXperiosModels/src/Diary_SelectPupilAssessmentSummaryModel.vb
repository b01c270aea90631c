Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' Gets a collection of Pupil Assessments
''' </summary>
Public Class Diary_SelectPupilAssessmentSummaryModel
  Inherits ListBaseModel


#Region " Constructor "
  ''' <summary>
  ''' Constructor
  ''' </summary>
	Public Sub New()


	End Sub
#End Region

#Region " Properties "


	' AssessmentCode
	<DataMember()> _
	Public Property AssessmentCode As String = String.Empty

	' StartDateTime
	<DataMember()> _
	Public Property StartDateTime As Date? = Nothing

	' SessionNo
	<DataMember()> _
	Public Property SessionNo As Integer = 0

#End Region


End Class
