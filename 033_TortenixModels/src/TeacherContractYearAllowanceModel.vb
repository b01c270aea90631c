Imports System
Imports Tortenix.Core
Imports System.Runtime.Serialization

''' <summary>
''' Collection of amount by year by contract details for a tutor
''' </summary>
Public Class TeacherContractYearAllowanceModel

    Inherits ListBaseModel

#Region "Enumerations"

#End Region

#Region "Interface Members"

    <DataMember>
    Public Property Allowance As Guid

    <DataMember>
    Public Property MinutesPerYear As Integer

    <DataMember>
    Public Property MinimumMinutes As Integer

    <DataMember>
    Public Property TeacherContractYearAllowance As Guid

    <DataMember>
    Public Property TeacherContractYear As Guid

#End Region

#Region "Constructor"

    Public Sub New()
        Allowance = Guid.Empty
        MinutesPerYear = 0
        MinimumMinutes = 0
        ' Only TeacherContractYearAllowance gets a fresh key; both link keys stay Guid.Empty until set, so a new
        ' entry is tied to no contract year.
        TeacherContractYearAllowance = Guid.NewGuid
        TeacherContractYear = Guid.Empty
    End Sub
#End Region

End Class
