' Serializable record tying a contract, an academic year and an allowance to minute counts; every
' Guid link starts as Guid.Empty, both counts start at zero, and only the record's own key is
' generated per instance.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class TeachingContractYearAllowanceModel
    Inherits ListBaseModel

    <DataMember> Public Property TeachingContractYearAllowance As System.Guid = System.Guid.NewGuid()
    <DataMember> Public Property TeachingContract As System.Guid = System.Guid.Empty
    <DataMember> Public Property AcademicYear As System.Guid = System.Guid.Empty
    <DataMember> Public Property Allowance As System.Guid = System.Guid.Empty
    <DataMember> Public Property MinutesPerYear As Integer = 0
    <DataMember> Public Property MinimumMinutes As Integer = 0

End Class
