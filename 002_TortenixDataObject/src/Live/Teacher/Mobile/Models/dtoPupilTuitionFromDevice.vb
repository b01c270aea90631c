' Data classes carrying a pupil's tuition record together with two child lists, one of provision
' records and one of attendance records. Each class repeats SyncType, PupilTuitionID, CustomerNo
' and UserID, so every child record carries its own copy of the keys that link it to its parent
' tuition.
Namespace Live.Teacher.Mobile.Models

Public Class dtoPupilAttendanceFromDevice
    Public Property SyncType As String
    Public Property PupilTuitionID As Guid
    Public Property Provision As Guid
    Public Property SessionNo As Short
    Public Property SessionMakeupNo As Short
    Public Property CustomerNo As Short
    Public Property UserID As Guid
    ''' <summary>
    ''' Nullable, so an attendance record can exist with no register key.
    ''' </summary>
    Public Property RegisterKey As Nullable(Of Guid)
    Public Property Notes As String
    Public Property Offset As Short
    Public Property Duration As Short
End Class

Public Class dtoPupilProvisionFromDevice
    Public Property SyncType As String
    Public Property PupilTuitionID As Guid
    Public Property Provision As Guid
    Public Property CustomerNo As Short
    Public Property UserID As Guid
    Public Property Assessment As Nullable(Of Guid)
    Public Property Subject As Guid
    Public Property LessonType As String
    Public Property TeachingGroup As String
End Class

Public Class dtoPupilTuitionFromDevice
    Public Property SyncType As String
    Public Property PupilTuitionID As Guid

    Public Property PupilID As Guid
    Public Property FirstName As String
    Public Property LastName As String
    Public Property Gender As String
    Public Property DOB As Nullable(Of DateTime)

    Public Property CustomerNo As Short
    Public Property UserID As Guid
    Public Property StartDate As DateTime
    ''' <summary>
    ''' FinishDate, LeaveReason and PupilWaitingListID are nullable, so a tuition record can have
    ''' none of them set.
    ''' </summary>
    Public Property FinishDate As Nullable(Of DateTime)
    Public Property LeaveReason As Nullable(Of Guid)
    Public Property PupilWaitingListID As Nullable(Of Guid)

    ''' <summary>
    ''' Both lists are created along with the object, so a new instance starts with empty lists
    ''' rather than Nothing.
    ''' </summary>
    Public Property dtoPupilProvisionFromDeviceList As New List(Of dtoPupilProvisionFromDevice)
    Public Property dtoPupilAttendanceFromDeviceList As New List(Of dtoPupilAttendanceFromDevice)

End Class

End Namespace
