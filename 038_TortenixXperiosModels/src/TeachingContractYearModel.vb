' Holds one year's figures for a teaching contract as serializable data members, linked to the
' contract and the academic year by Guid keys.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class TeachingContractYearModel : Inherits ListBaseModel
    <DataMember()>
    Public Property TeachingContractYear As Guid
    <DataMember()>
    Public Property TeachingContract As Guid
    <DataMember()>
    Public Property AcademicYear As Guid
    <DataMember()>
    Public Property ContractedWeeks As Byte
    <DataMember()>
    Public Property UnprogrammedHours As Integer
    <DataMember()>
    Public Property ContactHours As Integer
    <DataMember()>
    Public Property OtherDirectedHours As Integer
    <DataMember()>
    Public Property WorkingWeeks As Int64

    Sub New()
        MyBase.New()
        ' Each new instance gets a fresh key of its own, while both links start as Guid.Empty
        ' until the caller sets them.
        TeachingContractYear = Guid.NewGuid
        TeachingContract = Guid.Empty
        AcademicYear = Guid.Empty
        ContractedWeeks = 0
        UnprogrammedHours = 0
        ContactHours = 0
        OtherDirectedHours = 0
        WorkingWeeks = 0
    End Sub

End Class
