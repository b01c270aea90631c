' Holds one resource row as data-contract properties on ListBaseModel, with the same members and
' defaults as the RefID-and-TeacherID model and no behaviour of its own.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios
Imports Tortenix.Xperios.Core


Public Class Resource_SelectByResourceGroupAndTeacherIDModel
    Inherits ListBaseModel

    <DataMember>
    Public property ResourceID As Guid = Guid.NewGuid()

    <DataMember>
    Public property ResourceDsc As String = ""

    <DataMember>
    Public property TeacherID As Guid?

    <DataMember>
    Public property LocationSection As String = ""

    <DataMember>
    Public property RefID As String = ""

    <DataMember>
    Public property Model As String = ""

    <DataMember>
    Public property Make As String = ""

    <DataMember>
    Public property Archive As Boolean = False

    <DataMember>
    Public property ResourceGroupDsc As String = ""

    <DataMember>
    Public property ResourceTypeDsc As String = Nothing

    <DataMember>
    Public property TuitionApplicant As Guid?

    <DataMember>
    Public property TuitionApplicantAssignedDate As Date?


End Class
