' Sends two portal permission flags to the mobile client; a flag missing from the payload
' deserializes as False.
Imports System.Runtime.Serialization

Namespace Live.Teacher.Mobile.Models
<DataContract()>
Public Class dtoParameterPortalMobile
    <DataMember()>
    Public Property CanAddPupils As Boolean

    <DataMember()>
    Public Property CanChangeSessionDuration As Boolean


End Class
End Namespace
