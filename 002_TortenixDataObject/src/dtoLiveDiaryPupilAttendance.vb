' Diary entry that extends the shared base with a list of pupil attendance records.
Imports System.Runtime.Serialization
Imports Tortenix.DataObject.Models

<DataContract>
<KnownType(GetType(dtoLivePupilAttendance))>
Public Class dtoLiveDiaryPupilAttendance
    Inherits dtoLiveDiaryBase
#Region "New Properties"
    <DataMember>
    Public Property dtoLivePupilAttendanceList As New List(Of dtoLivePupilAttendance)
    <DataMember>
    Public Property DefaultSubject As Guid
    <DataMember>
    Public Property MakeUpRequired As Boolean
#End Region

End Class
