Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' Gets a collection of Pupil Attendances
''' </summary>
Public Class Diary_SelectPupilAttendanceByActivityPlanYearModel
  Inherits ListBaseModel


#Region " Constructor "
  ''' <summary>
  ''' Constructor
  ''' </summary>
	Public Sub New()


	End Sub
#End Region

#Region " Properties "


	' DiaryID
	<DataMember()> _
	Public Property DiaryID As Guid = Guid.NewGuid

	' StartDateTime
	<DataMember()> _
	Public Property StartDateTime As Date? = Nothing

	' Subject
	<DataMember()> _
	Public Property Subject As String = String.Empty

	' Owner
	<DataMember()> _
	Public Property Owner As Guid = Guid.Empty

	' RegisterKey
	<DataMember()> _
	Public Property RegisterKey As Guid? = Nothing

	' SessionNo
	<DataMember()> _
	Public Property SessionNo As Integer = 0

	' TuitionApplicant (the pupil's tuition place the attendance belongs to)
	<DataMember()> _
	Public Property TuitionApplicant As Guid = Guid.Empty

#End Region

#Region "Network additions"
	''' <summary>
	''' These additions default to Nothing rather than String.Empty, unlike the members above, so
	''' readers must handle null names.
	''' </summary>
	<DataMember()>
	Public Property PupilFirstName As String = Nothing
	<DataMember()>
	Public Property PupilLastName As String = Nothing
	<DataMember()>
	Public Property RegisterKeyDsc As String = Nothing
	<DataMember()>
	Public Property ColourHex As String = Nothing
	''' <summary>
	''' Nothing by default here, whereas Diary_SelectPupilAttendanceModel gives RegisterKeyChar
	''' String.Empty; code sharing both must allow for either.
	''' </summary>
	<DataMember()>
	Public Property RegisterKeyChar As String = Nothing
#End Region

End Class
