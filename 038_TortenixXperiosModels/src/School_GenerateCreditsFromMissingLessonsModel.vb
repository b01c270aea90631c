' Carries a ContactActivity ID with an error number and message as data-contract properties on
' ListBaseModel; no logic.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios
Imports Tortenix.Xperios.Core


Public Class School_GenerateCreditsFromMissingLessonsModel
    Inherits ListBaseModel

    <DataMember>
    Public property ContactActivity As Guid = Guid.NewGuid()

    <DataMember>
    Public property ErrorNumber As Integer = 0

    <DataMember>
    Public property ErrorMessage As String = ""


End Class
