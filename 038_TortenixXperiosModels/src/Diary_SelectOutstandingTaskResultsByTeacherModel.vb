' A serializable ListBaseModel row that names a contact and a diary session by diary, session
' number, start time and subject.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' Unlike DiaryID, ContactID defaults to a new random Guid rather than Guid.Empty.
''' </summary>
Public Class Diary_SelectOutstandingTaskResultsByTeacherModel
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
	Public Property ContactID As Guid = Guid.NewGuid()

	' DiaryID
	<DataMember()> _
	Public Property DiaryID As Guid = Guid.Empty

	' SessionNo
	<DataMember()> _
	Public Property SessionNo As Integer = 0

	' StartDateTime
	<DataMember()> _
	Public Property StartDateTime As Date? = Nothing

	' Subject
	<DataMember()> _
	Public Property Subject As String = String.Empty

#End Region


End Class
