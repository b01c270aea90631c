' Carries the discount code fields of LKDiscountCodeModel, each tagged DataMember, without the
' ILKRowBaseModel interface or its ID alias.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncDiscountCodeModel
    Inherits BaseModel

    <DataMember>
    Public Property DiscountCodeID As Guid
    <DataMember>
    Public Property DiscountCode As String
    <DataMember>
    Public Property DiscountCodeDsc As String
    <DataMember>
    Public Property DiscountCodeType As String
    <DataMember>
    Public Property DiscountCodeValue As Decimal
    <DataMember>
    Public Property NoOfUses As Integer
    <DataMember>
    Public Property NoUsed As Integer
    <DataMember>
    Public Property Email As String
    ''' <summary>
    ''' From here on each reference is a Guid? that may be Nothing. The counts and the value above
    ''' are non-nullable and default to zero.
    ''' </summary>
    <DataMember>
    Public Property ServiceType As Guid?
    <DataMember>
    Public Property ActivitySection As Guid?
    <DataMember>
    Public Property ActivityLevel As Guid?
    <DataMember>
    Public Property Audition As Guid?
    <DataMember>
    Public Property ExamSession As Guid?
    <DataMember>
    Public Property EventID As Guid?
    <DataMember>
    Public Property Archive As Boolean

End Class
