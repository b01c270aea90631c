' A serializable ListBaseModel row that pairs a diary session (diary, session number, start time,
' subject) with a contact and an optional register key, which stays Nothing until it is set.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' ContactID starts as Guid.NewGuid(), so a new instance is never Guid.Empty unless it is assigned.
''' </summary>
Public Class Diary_SelectOutstandingRegisterByTeacherModel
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

	' RegisterKey
	<DataMember()> _
	Public Property RegisterKey As Guid? = Nothing

#End Region


End Class
