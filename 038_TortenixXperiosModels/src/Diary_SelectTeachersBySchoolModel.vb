' Describes one teacher row in a list result; strings start as "" and both Guid members as
' Guid.Empty, so an unfilled row carries empty values rather than nulls.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class Diary_SelectTeachersBySchoolModel
    Inherits ListBaseModel

#Region "Properties"
    <DataMember>
    Public Property FirstName As String = ""

    <DataMember>
    Public Property LastName As String = ""

    <DataMember>
    Public Property ContactID As Guid = Guid.Empty

    <DataMember>
    Public Property Email As String = ""

    <DataMember>
    Public Property WorkEmail As String = ""

    <DataMember>
    Public Property ActivityPlanDsc As String = ""

    <DataMember>
    Public Property ContactName As String = ""

    <DataMember>
    Public Property ActivityPlan As Guid = Guid.Empty

#End Region

End Class
