''' <summary>
''' A data contract pairing a value string with a type string, serialized with Value before Type.
''' </summary>
<Runtime.Serialization.DataContract>
Public Class SignInNames
    <System.Runtime.Serialization.DataMember(Order:=1)>
    Public Property Value As String
    <System.Runtime.Serialization.DataMember(Order:=2)>
    Public Property Type As String
End Class
