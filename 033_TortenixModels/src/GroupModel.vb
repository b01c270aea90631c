Imports System.Runtime.Serialization

''' <summary>
''' A course group (tblGroup) as the Group proxy reads it and GroupViewModel edits it. It holds the
''' fields of syncGroupModel; the long texts carry _Read and _Reading flags, as they load on first
''' read, and a _Modified flag, as they are saved only when written.
''' </summary>
Public Class GroupModel
    Inherits Xperios.Core.RecordCardBaseModel

    Public Sub New()
        Me.Archive = False
        ' Starts as an empty list so AddGroupSubject can add without a null check.
        GroupSubjectModels = New List(Of GroupSubjectModel)
    End Sub

#Region "Model Properties"

    <DataMember>
    Public Property GroupID As Guid = Guid.NewGuid

    <DataMember>
    Public Property GroupDsc As String = ""

    <DataMember>
    Public Property FullDsc As String = ""
    <DataMember>
    Public Property FullDsc_Modified As Boolean = False
    <DataMember>
    Public Property FullDsc_Read As Boolean = False
    <DataMember>
    Public Property FullDsc_Reading As Boolean = False

    <DataMember>
    Public Property Audience As String = ""
    <DataMember>
    Public Property Audience_Modified As Boolean = False
    <DataMember>
    Public Property Audience_Read As Boolean = False
    <DataMember>
    Public Property Audience_Reading As Boolean = False

    <DataMember>
    Public Property MinimumRequirements As String = ""
    <DataMember>
    Public Property MinimumRequirements_Modified As Boolean = False
    <DataMember>
    Public Property MinimumRequirements_Read As Boolean = False
    <DataMember>
    Public Property MinimumRequirements_Reading As Boolean = False

    <DataMember>
    Public Property Instructions As String = ""
    <DataMember>
    Public Property Instructions_Modified As Boolean = False
    <DataMember>
    Public Property Instructions_Read As Boolean = False
    <DataMember>
    Public Property Instructions_Reading As Boolean = False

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
    Public Property InstallmentOption As String = ""

    <DataMember>
    Public Property ImageExists As Boolean

    <DataMember>
    Public Property UsePart As Boolean

    <DataMember>
    Public Property UseMemberNo As Boolean

    <DataMember>
    Public Property GroupSubjectModels As List(Of GroupSubjectModel)

#End Region

#Region "RecordCard"

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return Me.GroupDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblGroup"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Me.GroupID
        End Get
    End Property

#End Region

    Public Function AddGroupSubject() As GroupSubjectModel
        Dim m As New GroupSubjectModel
        m.GroupID = GroupID
        Me.GroupSubjectModels.Add(m)
        Return m
    End Function

End Class
