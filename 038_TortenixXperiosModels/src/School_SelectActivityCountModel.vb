' Holds an academic year number, two descriptions and three yearly totals as data-contract
' properties on ListBaseModel.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios
Imports Tortenix.Xperios.Core


Public Class School_SelectActivityCountModel
    Inherits ListBaseModel

    <DataMember>
    Public property AcademicYearNo As Integer = 0

    <DataMember>
    Public property ServiceTypeDsc As String = ""

    <DataMember>
    Public property ActivityGroupDsc As String = ""

    <DataMember>
    Public property LastYearTotal As Integer? = Nothing

    <DataMember>
    Public property ThisYearTotal As Integer? = Nothing

    <DataMember>
    Public property NextYearTotal As Integer? = Nothing


End Class
