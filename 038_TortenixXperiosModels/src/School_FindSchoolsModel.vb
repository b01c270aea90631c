' Holds one school search result, an ID plus contact name and town, as data-contract properties on
' ListBaseModel.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios
Imports Tortenix.Xperios.Core


Public Class School_FindSchoolsModel
    Inherits ListBaseModel

    <DataMember>
    Public property SchoolID As Guid = Guid.NewGuid()

    <DataMember>
    Public property ContactName As String = ""

    <DataMember>
    Public property Town As String = ""


End Class
