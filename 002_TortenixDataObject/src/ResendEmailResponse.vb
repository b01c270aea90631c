' JSON reply holding one opt-in serialized Success flag.
Imports Newtonsoft.Json

<JsonObject(MemberSerialization.OptIn)>
Public Class ResendEmailResponse

    <JsonProperty(Order:=1)> Public Success As Boolean

End Class
