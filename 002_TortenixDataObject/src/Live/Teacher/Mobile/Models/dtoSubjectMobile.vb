' Serializable subject record for mobile clients: an identifier, a description and an archive
' flag.
Imports System.Runtime.Serialization

Namespace Live.Teacher.Mobile.Models
<DataContract> Public Class dtoSubjectMobile

    <DataMember> Public Property ID As Guid
    <DataMember> Public Property SubjectDsc As String
    <DataMember> Public Property Archive As Boolean

End Class
End Namespace
