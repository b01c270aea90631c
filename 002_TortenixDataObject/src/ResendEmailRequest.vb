' JSON request whose only serialized field is Email.
Imports Newtonsoft.Json

<JsonObject(MemberSerialization.OptIn)>
Public Class ResendEmailRequest

    <JsonProperty(Order:=1)> Public Email As String

End Class
