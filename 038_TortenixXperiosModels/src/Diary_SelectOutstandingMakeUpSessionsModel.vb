' A serializable ListBaseModel row for one outstanding diary entry, holding its diary, owner, task
' result, subject, location, session and start time. Every property is a DataMember, and unset
' values stay at Guid.Empty, empty strings, zero or Nothing.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' Returns outstanding make up lessons
''' </summary>
Public Class Diary_SelectOutstandingMakeUpSessionsModel
  Inherits ListBaseModel


#Region " Constructor "
  ''' <summary>
  ''' Constructor
  ''' </summary>
	Public Sub New()
		
		
	End Sub
#End Region

#Region " Properties "


	' ContactID
  <DataMember()> _
  Public Property ContactID As Guid? = Nothing

	' Owner
  <DataMember()> _
  Public Property Owner As Guid = Guid.Empty

	' DiaryID
  <DataMember()> _
  Public Property DiaryID As Guid = Guid.Empty

	' TaskResult
  <DataMember()> _
  Public Property TaskResult As Guid = Guid.Empty

	' TaskResultDsc
  <DataMember()> _
  Public Property TaskResultDsc As String = String.Empty

	' Subject
  <DataMember()> _
  Public Property Subject As String = String.Empty

#End Region

	<DataMember()> _
	Public Property Location As String = String.Empty
	<DataMember()> _
	Public Property SessionNo As Integer = 0
	''' <summary>
	''' Nullable, so a row with no start time reads as Nothing rather than a default date.
	''' </summary>
	<DataMember()> _
	Public Property StartDateTime As Date? = Nothing

	''' <summary>
	''' Nullable like ContactID, so "no term" can be told apart from Guid.Empty.
	''' </summary>
	<DataMember()> _
	Public Property AcademicYearTerm As Guid? = Nothing
End Class
