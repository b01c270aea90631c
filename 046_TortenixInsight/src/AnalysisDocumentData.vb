''' <summary>
''' Publishing state for one document section. DocumentName is not set by either constructor,
''' and PublishStatus starts as NotPublished.
''' </summary>
Public Class AnalysisDocumentData
    Private m_DocumentName As String
    Private m_SectionName As String
    ''' <summary>
    ''' Neither constructor assigns this, so it keeps the enum's zero value until PublishMethod is
    ''' set.
    ''' </summary>
    Private m_PublishMethod As CoreV4.Common.PublishMethodEnum
    ''' <summary>
    ''' Neither constructor assigns this, so it starts as None, the enum's first member and zero
    ''' value.
    ''' </summary>
    Private m_PortalPublishNotificationMethod As PortalPublishNotificationMethodEnum
    Private m_PublishEmail As String
    Private m_PublishSMS As String
    Private m_PublishStatus As PublishStatusEnum
    ''' <summary>
    ''' Exposed through the PublishResults property; it stays Nothing until that property is set.
    ''' </summary>
    Private m_PublishResult As String
    Private m_PublishDocumentKey As String
    ''' <summary>
    ''' Guid.Empty here means the section was built by the single-section constructor with no
    ''' contact.
    ''' </summary>
    Private m_ContactID As Guid
    Private m_FixedDocument As Object
    Private m_SectionNo As Integer
    Private m_Signature As String
    ''' <summary>
    ''' No type check is made on this value; both constructors set it to Nothing explicitly.
    ''' </summary>
    Private m_DataObject As Object

    ''' <summary>
    ''' Members take the values 0 to 2 in declaration order, so reordering them changes the default
    ''' of an unset field.
    ''' </summary>
    Public Enum PortalPublishNotificationMethodEnum
        None
        Email
        EmailandSMS
    End Enum

    ''' <summary>
    ''' NotPublished is 0, which is why a new instance reports NotPublished without any constructor
    ''' setting it.
    ''' </summary>
    Public Enum PublishStatusEnum
        NotPublished
        Publishing
        PublishedEmail
        PublishedPortal
        PublishedPrint
    End Enum

    Public Property DocumentName As String
        Get
            Return m_DocumentName
        End Get
        Set(value As String)
            m_DocumentName = value
        End Set
    End Property

    Public Property SectionName As String
        Get
            Return m_SectionName
        End Get
        Set(value As String)
            m_SectionName = value
        End Set
    End Property

    Public Property PublishDocumentKey As String
        Get
            Return m_PublishDocumentKey
        End Get
        Set(value As String)
            m_PublishDocumentKey = value
        End Set
    End Property

    Public Property PublishMethod As CoreV4.Common.PublishMethodEnum
        Get
            Return m_PublishMethod
        End Get
        Set(value As CoreV4.Common.PublishMethodEnum)
            m_PublishMethod = value
        End Set
    End Property

    Public Property PortalPublishNotificationMethod As PortalPublishNotificationMethodEnum
        Get
            Return m_PortalPublishNotificationMethod
        End Get
        Set(value As PortalPublishNotificationMethodEnum)
            m_PortalPublishNotificationMethod = value
        End Set
    End Property

    Public Property PublishEmail As String
        Get
            Return m_PublishEmail
        End Get
        Set(value As String)
            m_PublishEmail = value
        End Set
    End Property

    Public Property PublishSMS As String
        Get
            Return m_PublishSMS
        End Get
        Set(value As String)
            m_PublishSMS = value
        End Set
    End Property

    Public Property PublishStatus As PublishStatusEnum
        Get
            Return m_PublishStatus
        End Get
        Set(value As PublishStatusEnum)
            m_PublishStatus = value
        End Set
    End Property

    ''' <summary>
    ''' The property name is plural while the backing field is singular; both refer to the same
    ''' single string.
    ''' </summary>
    Public Property PublishResults As String
        Get
            Return m_PublishResult
        End Get
        Set(value As String)
            m_PublishResult = value
        End Set
    End Property

    Public Property ContactID As Guid
        Get
            Return m_ContactID
        End Get
        Set(value As Guid)
            m_ContactID = value
        End Set
    End Property

    ''' <summary>
    ''' The field is stored as Object. The setter accepts only InsightRenderDocument, so the
    ''' cast in the getter cannot fail on a value set here.
    ''' </summary>
    Public Property FixedDocument As InsightRenderDocument
        Get
            Return DirectCast(m_FixedDocument, InsightRenderDocument)
        End Get
        Set(value As InsightRenderDocument)
            m_FixedDocument = value
        End Set
    End Property

    Public Property DataObject As Object
        Get
            Return m_DataObject
        End Get
        Set(value As Object)
            m_DataObject = value
        End Set
    End Property

    ''' <summary>
    ''' Set only by a constructor.
    ''' </summary>
    Public ReadOnly Property SectionNo As Integer
        Get
            Return m_SectionNo
        End Get
    End Property

    ''' <summary>
    ''' PublishSMS must not be Nothing, because its spaces are removed with Replace; for
    ''' example, "07 123 456" becomes "07123456".
    ''' </summary>
    Friend Sub New(ContactID As Guid, SectionNo As Integer, SectionName As String, FixedDocument As InsightRenderDocument, PublishEmail As String, PublishSMS As String, PublishDocumentKey As String)
        ' Values go through the property setters, except SectionNo, which has no setter and is
        ' written to its field at the end.
        Me.SectionName = SectionName
        Me.FixedDocument = FixedDocument
        Me.ContactID = ContactID
        Me.PublishEmail = PublishEmail
        ' Only ordinary spaces are removed; other separators stay, so "07-123 456" becomes
        ' "07-123456".
        Me.PublishSMS = PublishSMS.Replace(" ", "")
        ' The key is stored as given and may be Nothing if the caller passes Nothing.
        Me.PublishDocumentKey = PublishDocumentKey
        ' Callers that need extra data attach it later through the DataObject property.
        Me.DataObject = Nothing
        m_SectionNo = SectionNo
    End Sub

    ''' <summary>
    ''' A single-section document with no contact: SectionNo is 1, ContactID is Guid.Empty, and
    ''' PublishDocumentKey is left as Nothing.
    ''' </summary>
    Friend Sub New(FixedDocument As InsightRenderDocument)
        ' Empty strings rather than Nothing, so string methods called on these values do not
        ' throw.
        Me.SectionName = ""
        Me.FixedDocument = FixedDocument
        Me.ContactID = Guid.Empty
        Me.PublishEmail = ""
        Me.PublishSMS = ""
        Me.DataObject = Nothing
        ' A lone section is always numbered 1, so code reading SectionNo sees the same number as
        ' the first section of a multi-section document built with 1.
        m_SectionNo = 1
    End Sub
End Class
