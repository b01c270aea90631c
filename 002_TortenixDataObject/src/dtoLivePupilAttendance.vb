' Carries one pupil's live attendance record for data-contract serialization. It wraps the
' tblPupilAttendance entity and adds the pupil's name, the lesson's subject, teaching group and
' start time, contact numbers for the pupil and two parents, medical and dietary notes, and an
' outstanding decimal amount. The class has no Serializable attribute, so only the DataMember
' properties travel through the data contract serializer.
Imports System.Runtime.Serialization
Imports Tortenix.DataObject.Models

<DataContract()>
Public Class dtoLivePupilAttendance

    ''' <summary>
    ''' The whole entity is nested in the contract, so its own members serialize with this object.
    ''' </summary>
    <DataMember()> Public Property tblPupilAttendance As tblPupilAttendance
    <DataMember()> Public Property PupilFirstName As String
    <DataMember()> Public Property PupilLastName As String
    ''' <summary>
    ''' Assessment may be absent, but Subject is a plain Guid, so an unset subject arrives as
    ''' Guid.Empty rather than Nothing.
    ''' </summary>
    <DataMember()> Public Property Assessment As Guid?
    <DataMember()> Public Property Subject As Guid
    <DataMember()> Public Property TeachingGroup As String
    <DataMember()> Public Property LessonStartDateTime As DateTime
    <DataMember()> Public Property PupilEmergencyNo As String
    <DataMember()> Public Property PupilMobileNo As String
    <DataMember()> Public Property Parent1Name As String
    <DataMember()> Public Property Parent1Landline As String
    <DataMember()> Public Property Parent1Mobile As String
    <DataMember()> Public Property Parent2Name As String
    <DataMember()> Public Property Parent2Landline As String
    <DataMember()> Public Property Parent2Mobile As String
    <DataMember()> Public Property PupilMedicalNotes As String
    <DataMember()> Public Property PupilDietaryNotes As String
    <DataMember()> Public Property OutstandingValue As Decimal

End Class
