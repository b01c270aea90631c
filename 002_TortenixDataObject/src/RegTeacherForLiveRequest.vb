Imports Newtonsoft.Json

''' <summary>
''' Order fixes the JSON field order as FirstName, LastName, Email, ZendevioContactID.
''' </summary>
<JsonObject(MemberSerialization.OptIn)>
Public Class RegTeacherForLiveRequest

    <JsonProperty(Order:=1)> Public FirstName As String
    <JsonProperty(Order:=2)> Public LastName As String
    <JsonProperty(Order:=3)> Public Email As String
    <JsonProperty(Order:=4)> Public ZendevioContactID As Guid

End Class
