' Part of the data server stand-in (DataServer.vb), which stands in for the program's REST data
' server: a model as the current program's proxies send and read it. 039's BaseProxy writes and
' reads a model with System.Text.Json, which knows no DataContract, so every public value of a model
' goes over the wire, also those that 038's models carry without DataMember (PupilActivityModel's
' ServiceType, Status, VATCode ... under 014 BaseModel's DataContract). Newtonsoft would take only
' the marked ones there; with this resolver it takes a model's settable values too, in the bodies
' the server reads and the replies it writes.
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Serialization

Partial Public Class DataServer

    Private Shared ReadOnly Wire As New JsonSerializerSettings With {.ContractResolver = New ModelResolver}

    Private Class ModelResolver
        Inherits DefaultContractResolver

        Protected Overrides Function CreateProperties(Type As Type, MemberSerialization As MemberSerialization) As IList(Of JsonProperty)
            If MemberSerialization <> MemberSerialization.OptIn OrElse Not GetType(IBaseModel).IsAssignableFrom(Type) Then Return MyBase.CreateProperties(Type, MemberSerialization)
            Dim Marked = MyBase.CreateProperties(Type, MemberSerialization).Where(Function(p) Not p.Ignored).Select(Function(p) p.UnderlyingName).ToList()
            Return MyBase.CreateProperties(Type, MemberSerialization.OptOut).Where(Function(p) p.Writable OrElse Marked.Contains(p.UnderlyingName)).ToList()
        End Function
    End Class

End Class
