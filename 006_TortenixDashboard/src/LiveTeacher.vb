' Client wrapper for the LiveTeacher service at DashboardCloudService's "Live" endpoint, covering
' a teacher's diary, pupil attendance and pupil provision. Each method passes the shared
' ConnectionKey and its arguments to the WCF Client and hands back the result. Only
' GetPupilProvisionByPupilAttendance acts on the result before returning it.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4
Imports System.ServiceModel
Imports Tortenix.IDataAccess
Imports Tortenix.Manager.Data

Public Class LiveTeacher

    Inherits DashboardWCFClientBase(Of ILiveTeacher)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New System.ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("LiveTeacher", "Live"))
    End Function

    Public Function GetTeacherDiary(DiaryVenueId As Guid) As dtoLiveDiary
        Dim TeacherDiaryData As dtoLiveDiary = Client.GetTeacherDiary(ConnectionKey, DiaryVenueId)
        Return TeacherDiaryData
    End Function

    Public Function GetTeacherDiaryList(TeacherID As Guid, Weekbeginning As Date) As List(Of dtoLiveDiary)
        ' The service result is copied into a new List, so the caller always receives a List
        ' rather than the proxy's collection type.
        Dim TeacherDiaryList As New List(Of dtoLiveDiary)(Me.Client.GetTeacherDiaryList(ConnectionKey, TeacherID, Weekbeginning))
        Return TeacherDiaryList
    End Function

    ''' <summary>
    ''' The four flags are ByRef and passed straight into the service call, so after the call they
    ''' hold whatever the client left in them. Callers read them alongside the returned attendance.
    ''' </summary>
    Public Function GetDiaryPupilAttendance(DiaryVenueId As Guid, TeacherId As Guid, ByRef ShowMedicalAndDietaryNotes As Boolean, ByRef ShowContactDetails As Boolean, ByRef ShowPaidIndicator As Boolean, ByRef CanEditDuration As Boolean) As dtoLiveDiaryPupilAttendance
        Dim PupilAttendance As dtoLiveDiaryPupilAttendance = Me.Client.GetDiaryPupilAttendance(ConnectionKey, DiaryVenueId, TeacherId, ShowMedicalAndDietaryNotes, ShowContactDetails, ShowPaidIndicator, CanEditDuration)
        Return PupilAttendance
    End Function

    Public Function CanAddPupils(DiaryVenueID As Guid) As Boolean
        Dim CanAddPupilsFlag As Boolean = Client.CanAddPupils(ConnectionKey, DiaryVenueID)
        Return CanAddPupilsFlag
    End Function

    Public Function GetPupilAttendanceHistory(PupilAttendanceID As Guid) As dtoLivePupilTuitionHistory
        Dim PupilAttendanceHistory As dtoLivePupilTuitionHistory = Me.Client.GetPupilAttendanceHistory(ConnectionKey, PupilAttendanceID)
        Return PupilAttendanceHistory
    End Function

    Public Function GetPupilProvisionByPupilAttendance(PupilAttendanceID As Guid) As tblPupilProvision
        Dim PupilProvision As tblPupilProvision = Me.Client.GetPupilProvisionByPupilAttendance(ConnectionKey, PupilAttendanceID)
        ' StartTrackingAll is called before returning, so this record is handed out with tracking
        ' started, unlike the other getters, which pass results through untouched.
        PupilProvision.StartTrackingAll()
        Return PupilProvision
    End Function

End Class
