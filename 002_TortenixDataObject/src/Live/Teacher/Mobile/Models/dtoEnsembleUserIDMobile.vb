' Wraps a single user identifier in a data contract for the mobile client.
Imports System.Runtime.Serialization

Namespace Live.Teacher.Mobile.Models
<DataContract()>
Public Class dtoEnsembleUserIDMobile

    <DataMember()>
    Public Property UserID As Guid

End Class
End Namespace
