' Data-contract reply pairing a pupil ID with an error message.
Imports System.Runtime.Serialization

Namespace Live.Teacher.Mobile.Models

<DataContract>
Public Class dtoSyncPupilResponse
    <DataMember>
    Public Property PupilID As Guid
    <DataMember>
    Public Property ErrorMessage As String
End Class

End Namespace
