' Holds one resource row as data-contract properties on ListBaseModel, with stock-take, type,
' provision date, school and assignment fields besides the teacher, debtor and pupil details; it
' contains no logic.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios
Imports Tortenix.Xperios.Core


Public Class Resource_SelectByTeacherIDModel
    Inherits ListBaseModel

    <DataMember>
    Public property ResourceID As Guid = Guid.NewGuid()

    <DataMember>
    Public property TeacherID As Guid?

    <DataMember>
    Public property ResourceDsc As String = ""

    <DataMember>
    Public property RefID As String = ""

    <DataMember>
    Public property Model As String = ""

    <DataMember>
    Public property Make As String = ""

    <DataMember>
    Public property Archive As Boolean = False

    <DataMember>
    Public property Variation As String = ""

    <DataMember>
    Public property ResourceStatus As Integer = 0

    <DataMember>
    Public property LocationSection As String = ""

    <DataMember>
    Public property DateLastStockTake As Date? = Nothing

    <DataMember>
    Public property DebtorFirstName As String = Nothing

    <DataMember>
    Public property DebtorLastName As String = Nothing

    <DataMember>
    Public property PupilFirstName As String = Nothing

    <DataMember>
    Public property PupilLastName As String = Nothing

    <DataMember>
    Public property ResourceGroup As Guid = Guid.Empty

    <DataMember>
    Public property ResourceGroupDsc As String = ""

    <DataMember>
    Public property ResourceTypeDsc As String = Nothing

    <DataMember>
    Public property ResourceType As Guid? = Nothing

    <DataMember>
    Public property DateProvided As Date? = Nothing

    <DataMember>
    Public property SchoolName As String = ""

    <DataMember>
    Public property ResourceAssignment As Guid? = Nothing


End Class
