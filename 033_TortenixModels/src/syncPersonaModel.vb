''' <summary>
''' Serializable persona record whose four DataMember properties match LKPersonaModel's stored
''' fields, including Archive, but it exposes no ID.
''' </summary>
Public Class syncPersonaModel
    Inherits Tortenix.Xperios.Core.BaseModel

    <Runtime.Serialization.DataMember>
    Public Property Persona As Guid

    <Runtime.Serialization.DataMember>
    Public Property PersonaDsc As String

    <Runtime.Serialization.DataMember>
    Public Property PersonaFullDsc As String

    <Runtime.Serialization.DataMember>
    Public Property Archive As Boolean

End Class
