''' <summary>
''' Model for adverts that have not expired or have no expiry date
''' </summary>
Public Class Advert_SelectCurrentModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    ''' <summary>
    ''' Each new instance gets its own random identifier, so AdvertID is not Guid.Empty even if it
    ''' is never set; code that loads a stored advert must overwrite it with the stored value.
    ''' </summary>
    Private _AdvertID As Guid = Guid.NewGuid()
    ''' <summary>
    ''' The DataMember attribute sits on the property rather than the field, so serialization reads
    ''' and writes through these accessors.
    ''' </summary>
    <Runtime.Serialization.DataMember()> _
    Public Property AdvertID As Guid
        Get
            Return _AdvertID
        End Get
        Set(ByVal value As Guid)
            _AdvertID = value
        End Set
    End Property

    Private _AdvertDsc As String = ""
    <Runtime.Serialization.DataMember()> _
    Public Property AdvertDsc As String
        Get
            Return _AdvertDsc
        End Get
        Set(ByVal value As String)
            _AdvertDsc = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the description and detail strings, the title starts as Nothing rather than an empty
    ''' string, so code that concatenates or measures it must allow for Nothing until it is set.
    ''' </summary>
    Private _AdvertTitle As String = Nothing
    <Runtime.Serialization.DataMember()> _
    Public Property AdvertTitle As String
        Get
            Return _AdvertTitle
        End Get
        Set(ByVal value As String)
            _AdvertTitle = value
        End Set
    End Property

    Private _AdvertType As Integer = 0
    <Runtime.Serialization.DataMember()> _
    Public Property AdvertType As Integer
        Get
            Return _AdvertType
        End Get
        Set(ByVal value As Integer)
            _AdvertType = value
        End Set
    End Property

    Private _AdvertDetail As String = ""
    <Runtime.Serialization.DataMember()> _
    Public Property AdvertDetail As String
        Get
            Return _AdvertDetail
        End Get
        Set(ByVal value As String)
            _AdvertDetail = value
        End Set
    End Property

    Private _ContactCategory As Integer = 0
    <Runtime.Serialization.DataMember()> _
    Public Property ContactCategory As Integer
        Get
            Return _ContactCategory
        End Get
        Set(ByVal value As Integer)
            _ContactCategory = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing stands for an advert with no expiry date; callers should check HasValue before
    ''' reading Value, which throws InvalidOperationException when there is no value.
    ''' </summary>
    Private _ExpiresDate As DateTime? = Nothing
    <Runtime.Serialization.DataMember()> _
    Public Property ExpiresDate As DateTime?
        Get
            Return _ExpiresDate
        End Get
        Set(value As DateTime?)
            _ExpiresDate = value
        End Set
    End Property

    ''' <summary>
    ''' This flag and Archive below both start False, so a new model reports no picture content and
    ''' not archived until they are set.
    ''' </summary>
    Private _PictureContent As Boolean = False
    <Runtime.Serialization.DataMember()> _
    Public Property PictureContent As Boolean
        Get
            Return _PictureContent
        End Get
        Set(ByVal value As Boolean)
            _PictureContent = value
        End Set
    End Property

    Private _Link As String = ""
    <Runtime.Serialization.DataMember()> _
    Public Property Link As String
        Get
            Return _Link
        End Get
        Set(ByVal value As String)
            _Link = value
        End Set
    End Property

    Private _Archive As Boolean = False
    <Runtime.Serialization.DataMember()> _
    Public Property Archive As Boolean
        Get
            Return _Archive
        End Get
        Set(ByVal value As Boolean)
            _Archive = value
        End Set
    End Property

End Class
