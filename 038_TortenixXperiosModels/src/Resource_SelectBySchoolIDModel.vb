' Holds one resource row as data-contract properties on ListBaseModel, adding status, group,
' activity, debtor and pupil fields; it has no logic and every member has a default.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios
Imports Tortenix.Xperios.Core


Public Class Resource_SelectBySchoolIDModel
    Inherits ListBaseModel

    <DataMember>
    Public property ResourceID As Guid = Guid.NewGuid()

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
    Public property ResourceStatus As Integer = 0

    <DataMember>
    Public property LocationSection As String = ""

    <DataMember>
    Public property ResourceGroup As Guid = Guid.Empty

    <DataMember>
    Public property ResourceGroupDsc As String = ""

    <DataMember>
    Public property ResourceTypeDsc As String = Nothing

    <DataMember>
    Public property ActivityDsc As String = Nothing

    <DataMember>
    Public property DebtorFirstName As String = Nothing

    <DataMember>
    Public property DebtorLastName As String = Nothing

    <DataMember>
    Public property PupilFirstName As String = Nothing

    <DataMember>
    Public property PupilLastName As String = Nothing

    <DataMember>
    Public property TuitionApplicant As Guid?

    <DataMember>
    Public property TuitionApplicantAssignedDate As Date?


End Class
