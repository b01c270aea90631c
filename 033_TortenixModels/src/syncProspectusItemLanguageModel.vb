''' <summary>
''' Serializable record of one prospectus item's text in one language. It holds its own Guid key,
''' the prospectus item and language Guids, and the title, description and price details as strings,
''' each marked DataMember.
''' </summary>
Public Class syncProspectusItemLanguageModel
    Inherits Tortenix.Xperios.Core.BaseModel

    <Runtime.Serialization.DataMember>
    Public Property ProspectusItemLanguage As Guid

    <Runtime.Serialization.DataMember>
    Public Property ProspectusItem As Guid

    <Runtime.Serialization.DataMember>
    Public Property Language As Guid

    <Runtime.Serialization.DataMember>
    Public Property Title As String

    <Runtime.Serialization.DataMember>
    Public Property DescriptionDetail As String

    <Runtime.Serialization.DataMember>
    Public Property PriceDetail As String

End Class
