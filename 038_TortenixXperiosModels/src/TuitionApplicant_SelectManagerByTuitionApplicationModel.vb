' Carries four nullable manager keys on top of ListBaseModel, each defaulting to Nothing so that
' an absent manager is null rather than Guid.Empty.
Imports System
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class TuitionApplicant_SelectManagerByTuitionApplicationModel
    Inherits ListBaseModel
    ' Basic properties for your model object

    <DataMember> _
    Public Property FacultyManager As Guid? = Nothing
    <DataMember> _
    Public Property LineManager As Guid? = Nothing
    <DataMember> _
    Public Property CentreManager As Guid? = Nothing
    <DataMember> _
    Public Property SchoolManager As Guid? = Nothing

End Class
