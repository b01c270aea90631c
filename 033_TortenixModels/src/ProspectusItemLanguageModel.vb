' Holds one language's title, description and price text for a prospectus item, linked to both by
' Guid.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class ProspectusItemLanguageModel
    Inherits ListBaseModel

    ''' <summary>
    ''' Own key, fresh for each new instance.
    ''' </summary>
    <DataMember()> Public Property ProspectusItemLanguage As Guid = Guid.NewGuid
    <DataMember()> Public Property ProspectusItem As Guid = Guid.Empty
    <DataMember()> Public Property Language As Guid = Guid.Empty
    <DataMember()> Public Property Title As String = ""
    <DataMember()> Public Property DescriptionDetail As String = ""
    <DataMember()> Public Property PriceDetail As String = ""

End Class
