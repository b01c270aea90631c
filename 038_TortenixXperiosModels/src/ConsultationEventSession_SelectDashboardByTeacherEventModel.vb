''' <summary>
''' Holds a teacher's consultation session with its parent event's date range and description for a
''' dashboard list. It inherits from Core.ListBaseModel, and each property is marked DataMember.
''' </summary>
Public Class ConsultationEventSession_SelectDashboardByTeacherEventModel
    Inherits Core.ListBaseModel

    <Runtime.Serialization.DataMember()> Public Property ConsultationEventSession As Guid
    <Runtime.Serialization.DataMember()> Public Property ConsultationEvent As Guid
    <Runtime.Serialization.DataMember()> Public Property TeacherID As Guid
    <Runtime.Serialization.DataMember()> Public Property FromDate As Date
    <Runtime.Serialization.DataMember()> Public Property ToDate As Date
    <Runtime.Serialization.DataMember()> Public Property EventToDate As Date
    <Runtime.Serialization.DataMember()> Public Property EventFromDate As Date
    ''' <summary>
    ''' This value is nullable and left as Nothing by default.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property LastNotification As DateTime?
    <Runtime.Serialization.DataMember()> Public Property ConsultationEventDsc As String

    Public Sub New()
        ' Each new instance gets a fresh session Guid, while ConsultationEvent and TeacherID start
        ' as Guid.Empty.
        ConsultationEventSession = Guid.NewGuid
        ConsultationEvent = Guid.Empty
        TeacherID = Guid.Empty
        FromDate = Now
        ToDate = Now
        EventToDate = Now
        EventFromDate = Now
        LastNotification = Nothing
        ConsultationEventDsc = ""
    End Sub
End Class
