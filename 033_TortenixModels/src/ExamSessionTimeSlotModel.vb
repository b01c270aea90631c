' Describes a timed slot within an exam session that may be taken by an applicant.
Imports Newtonsoft.Json
Imports System.Runtime.Serialization


Public Class ExamSessionTimeSlotModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    <DataMember>
    Public Property ExamSessionTimeSlot As Guid
    <DataMember>
    Public Property ExamSession As Guid
    <DataMember>
    Public Property SlotTime As DateTime
    <DataMember>
    Public Property Duration As Integer
    <DataMember>
    Public Property ExamSessionApplicant As Guid?


    Public Sub New()
        MyBase.New
        ExamSessionTimeSlot = Guid.NewGuid
        ExamSession = Guid.Empty
        ' SlotTime defaults to the local time at construction and Duration defaults to zero, so
        ' callers must set both.
        SlotTime = DateTime.Now
        Duration = 0
        ' Nothing marks the slot as not yet assigned to any applicant.
        ExamSessionApplicant = Nothing
    End Sub


End Class
