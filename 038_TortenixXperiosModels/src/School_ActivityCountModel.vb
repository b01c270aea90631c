' Holds one activity-count row as data-contract properties on ListBaseModel, with no logic.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios
Imports Tortenix.Xperios.Core


Public Class School_ActivityCountModel
    Inherits ListBaseModel

    <DataMember>
    Public Property ServiceTypeDsc As String = ""

    <DataMember>
    Public Property ActivityGroupDsc As String = ""

    <DataMember>
    Public Property Year1Total As Integer? = Nothing

    <DataMember>
    Public Property Year2Total As Integer? = Nothing

    <DataMember>
    Public Property PrevYearFlag As Boolean? = Nothing

End Class
