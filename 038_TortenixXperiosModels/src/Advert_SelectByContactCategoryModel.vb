' Holds one advert record as get/set properties over private fields, each tagged with DataMember
' for data contract serialization. The constructor sets the defaults, and the setters store values
' without validation.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core
Public Class Advert_SelectByContactCategoryModel
    Inherits ListBaseModel

#Region "Properties & Prop Backers"

#Region "Properties"
    Private _ContactID As Guid?
    <DataMember>
    Public Property ContactID() As Guid?
        Get
            Return _ContactID
        End Get
        Set(ByVal value As Guid?)
            _ContactID = value
        End Set
    End Property

    ''' <summary>
    ''' Non-nullable Guid, so it reads as Guid.Empty until assigned.
    ''' </summary>
    Private _AdvertID As Guid
    <DataMember>
    Public Property AdvertID() As Guid
        Get
            Return _AdvertID
        End Get
        Set(ByVal value As Guid)
            _AdvertID = value
        End Set
    End Property

    Private _ExpiresDate As Date?
    <DataMember>
    Public Property ExpiresDate() As Date?
        Get
            Return _ExpiresDate
        End Get
        Set(ByVal value As Date?)
            _ExpiresDate = value
        End Set
    End Property

    ''' <summary>
    ''' Plain Integer, so the constructor's Nothing assignment gives 0, and any Integer is accepted.
    ''' </summary>
    Private _ContactCategory As Integer
    <DataMember>
    Public Property ContactCategory() As Integer
        Get
            Return _ContactCategory
        End Get
        Set(ByVal value As Integer)
            _ContactCategory = value
        End Set
    End Property

    ''' <summary>
    ''' The string gets no format check and starts empty.
    ''' </summary>
    Private _Link As String
    <DataMember>
    Public Property Link() As String
        Get
            Return _Link
        End Get
        Set(ByVal value As String)
            _Link = value
        End Set
    End Property

    ''' <summary>
    ''' Boolean, so assigning Nothing in the constructor leaves it False.
    ''' </summary>
    Private _PictureContent As Boolean
    <DataMember>
    Public Property PictureContent() As Boolean
        Get
            Return _PictureContent
        End Get
        Set(ByVal value As Boolean)
            _PictureContent = value
        End Set
    End Property

    Private _AdvertTitle As String
    <DataMember>
    Public Property AdvertTitle() As String
        Get
            Return _AdvertTitle
        End Get
        Set(ByVal value As String)
            _AdvertTitle = value
        End Set
    End Property

    Private _AdvertDetail As String
    <DataMember>
    Public Property AdvertDetail() As String
        Get
            Return _AdvertDetail
        End Get
        Set(ByVal value As String)
            _AdvertDetail = value
        End Set
    End Property

    Private _AdvertDsc As String
    <DataMember>
    Public Property AdvertDsc() As String
        Get
            Return _AdvertDsc
        End Get
        Set(ByVal value As String)
            _AdvertDsc = value
        End Set
    End Property

#End Region 'Properties

#End Region 'Properties & Prop Backers

#Region "Procedures"

    ''' <summary>
    ''' Link, AdvertDetail and AdvertDsc start as empty strings, but AdvertTitle stays Nothing, so
    ''' code reading the title must handle null. ContactID and ExpiresDate start with no value, and
    ''' AdvertID starts as Guid.Empty.
    ''' </summary>
    Public Sub New()
        Me.ContactID = Nothing
        Me.AdvertID = Nothing
        Me.ExpiresDate = Nothing
        Me.ContactCategory = Nothing
        Me.Link = ""
        Me.PictureContent = Nothing
        Me.AdvertTitle = Nothing
        Me.AdvertDetail = ""
        Me.AdvertDsc = ""
    End Sub

#End Region 'Procedures

End Class
