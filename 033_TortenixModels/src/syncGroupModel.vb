' Carries the same group fields as LKGroupModel, each marked DataMember, but it does not implement
' ILKRowBaseModel. It therefore has no ID property, and Archive is an ordinary property. No
' conversion or validation happens here, so every property keeps the value assigned to it.
Option Explicit On
Option Strict On
Option Infer Off

Imports Newtonsoft.Json
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncGroupModel
    Inherits BaseModel

#Region "Constructor"

    Public Sub New()

    End Sub

#End Region

#Region "Properties"
    ''' <summary>
    ''' GroupID is the only key for the group here, since this class has no separate ID member.
    ''' </summary>
    <DataMember>
    Public Property GroupID As Guid

    <DataMember>
    Public Property GroupDsc As String

    <DataMember>
    Public Property FullDsc As String

    <DataMember>
    Public Property Audience As String

    <DataMember>
    Public Property MinimumRequirements As String

    <DataMember>
    Public Property Instructions As String

    <DataMember>
    Public Property Genre As Guid?

    <DataMember>
    Public Property Chargeable As Boolean

    <DataMember>
    Public Property ActivityRate As Guid?

    <DataMember>
    Public Property EnrolmentFee As Decimal

    <DataMember>
    Public Property VATCode As Guid?

    <DataMember>
    Public Property GAEnabled As Boolean

    <DataMember>
    Public Property TeacherID As Guid?

    <DataMember>
    Public Property Department As Guid?

    <DataMember>
    Public Property LedgerCode As Guid?

    <DataMember>
    Public Property CentreID As Guid

    <DataMember>
    Public Property ServiceType As Guid

    ''' <summary>
    ''' StartDateOption, AgeFrom and AgeTo are Byte, so each is limited to 0 to 255.
    ''' </summary>
    <DataMember>
    Public Property StartDateOption As Byte

    <DataMember>
    Public Property AgeFrom As Byte

    <DataMember>
    Public Property AgeTo As Byte

    <DataMember>
    Public Property IncludeInCatalog As Boolean

    <DataMember>
    Public Property ActivitySection As Guid?

    <DataMember>
    Public Property ActivityLevel As Guid?

    <DataMember>
    Public Property InstallmentOption As String

    <DataMember>
    Public Property ImageExists As Boolean

    <DataMember>
    Public Property UsePart As Boolean

    <DataMember>
    Public Property UseMemberNo As Boolean

    ''' <summary>
    ''' Archive is a plain Boolean here, matching the type of LKGroupModel.Archive, though it is not
    ''' tied to any interface.
    ''' </summary>
    <DataMember>
    Public Property Archive As Boolean

#End Region

End Class
