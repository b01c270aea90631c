' Holds one diary entry reported by a device, along with the pupil attendance rows captured for
' it.
Namespace Live.Teacher.Mobile.Models
Public Class dtoDiaryUserFromDevice

    Public Property SyncType As String

    ''diary description
    Public Property TeacherContractLineDetail As Guid
    Public Property ContactID As Guid
    Public Property SessionNo As Short
    Public Property SessionMakeupNo As Short
    Public Property CustomerNo As Short
    Public Property UserID As Guid
    Public Property Duration As Short
    Public Property StartDateTime As Date
    ''' <summary>
    ''' This is nullable, so an entry can arrive without a task result.
    ''' </summary>
    Public Property TaskResultID As Guid?

    'Pupil Attendance
    Public Property dtoPupilAttendanceFromDeviceList As New List(Of dtoPupilAttendanceFromDevice)

End Class
End Namespace
