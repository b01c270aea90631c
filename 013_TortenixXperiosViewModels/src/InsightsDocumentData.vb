''' <summary>
''' Holds the plain data objects that the view models pass around: publishing state for one section
''' of a document, two event-argument types, and field explorer entries. InsightDocumentData pairs
''' an InsightRenderDocument with its contact, email, SMS number and document key. It also keeps
''' publish status, result text, rendered HTML and render stage as settable state that callers fill
''' in and read back. Only code in this assembly can build one, either as a numbered section for a
''' contact or as a lone section with no contact or addresses. The event-argument classes carry
''' values from the code raising an event to its handlers, and FieldExplorerItem records a kind and
''' name plus at most one extra detail, chosen by the constructor overload used.
''' </summary>
Public Class InsightDocumentData

#Region "Members"

    ''' <summary>
    ''' Neither constructor sets this, so it stays Nothing until the DocumentName property is
    ''' assigned.
    ''' </summary>
    Private m_DocumentName As String
    Private m_SectionName As String
    ''' <summary>
    ''' Neither constructor sets the publish method, notification method, status or result, so they
    ''' start at their defaults: the zero enum value, or Nothing for the result string.
    ''' </summary>
    Private m_PublishMethod As PublishMethodEnum
    Private m_PortalPublishNotificationMethod As PortalPublishNotificationMethodEnum
    Private m_PublishEmail As String
    Private m_PublishSMS As String
    Private m_PublishStatus As PublishStatusEnum
    Private m_PublishResult As String
    ''' <summary>
    ''' Stays Nothing after the single-section constructor, which does not assign it.
    ''' </summary>
    Private m_PublishDocumentKey As String
    Private m_ContactID As Guid
    Private m_InsightRenderDocument As InsightRenderDocument
    ''' <summary>
    ''' Only the constructors write this, and SectionNo exposes it read-only, so the number cannot
    ''' change after construction.
    ''' </summary>
    Private m_SectionNo As Integer
    Private m_Signature As String
    ''' <summary>
    ''' Untyped holder for caller data; both constructors clear it to Nothing and this class never
    ''' inspects it.
    ''' </summary>
    Private m_DataObject As Object
#End Region

#Region "Properties"

    ''' <summary>
    ''' Progress of producing a section's output; the RenderStage auto-property starts at
    ''' NotRendered because that is the enum's zero member.
    ''' </summary>
    Public Enum RenderStageEnum

        NotRendered
        Rendering
        Rendered

    End Enum

    Public Property DocumentName() As String
        Get
            DocumentName = m_DocumentName
        End Get
        Set(ByVal Value As String)
            m_DocumentName = Value
        End Set
    End Property

    Public Property SectionName() As String
        Get
            SectionName = m_SectionName
        End Get
        Set(ByVal Value As String)
            m_SectionName = Value
        End Set
    End Property

    Public Property PublishDocumentKey() As String
        Get
            PublishDocumentKey = m_PublishDocumentKey
        End Get
        Set(ByVal Value As String)
            m_PublishDocumentKey = Value
        End Set
    End Property

    Public Property PublishMethod() As PublishMethodEnum
        Get
            PublishMethod = m_PublishMethod
        End Get
        Set(ByVal Value As PublishMethodEnum)
            m_PublishMethod = Value
        End Set
    End Property

    Public Property PortalPublishNotificationMethod() As PortalPublishNotificationMethodEnum
        Get
            PortalPublishNotificationMethod = m_PortalPublishNotificationMethod
        End Get
        Set(ByVal Value As PortalPublishNotificationMethodEnum)
            m_PortalPublishNotificationMethod = Value
        End Set
    End Property

    Public Property PublishEmail() As String
        Get
            PublishEmail = m_PublishEmail
        End Get
        Set(ByVal Value As String)
            m_PublishEmail = Value
        End Set
    End Property

    Public Property PublishSMS() As String
        Get
            PublishSMS = m_PublishSMS
        End Get
        Set(ByVal Value As String)
            m_PublishSMS = Value
        End Set
    End Property

    Public Property PublishStatus() As PublishStatusEnum
        Get
            PublishStatus = m_PublishStatus
        End Get
        Set(ByVal Value As PublishStatusEnum)
            m_PublishStatus = Value
        End Set
    End Property

    ''' <summary>
    ''' Backed by m_PublishResult, so the plural property name and the singular field refer to the
    ''' same value.
    ''' </summary>
    Public Property PublishResults() As String
        Get
            PublishResults = m_PublishResult
        End Get
        Set(ByVal Value As String)
            m_PublishResult = Value
        End Set
    End Property

    Public Property ContactID() As Guid
        Get
            ContactID = m_ContactID
        End Get
        Set(ByVal Value As Guid)
            m_ContactID = Value
        End Set
    End Property

    Public Property InsightRenderDocument() As InsightRenderDocument
        Get
            InsightRenderDocument = m_InsightRenderDocument
        End Get
        Set(ByVal Value As InsightRenderDocument)
            m_InsightRenderDocument = Value
        End Set
    End Property

    Public Property DataObject() As Object
        Get
            DataObject = m_DataObject
        End Get
        Set(ByVal Value As Object)
            m_DataObject = Value
        End Set
    End Property

    ''' <summary>
    ''' The single-section constructor always makes this 1; the other constructor takes whatever
    ''' number it is given.
    ''' </summary>
    Public ReadOnly Property SectionNo() As Integer
        Get
            SectionNo = m_SectionNo
        End Get
    End Property

    ''' <summary>
    ''' Auto-property with no field in the Members region; it starts as Nothing and neither
    ''' constructor fills it.
    ''' </summary>
    Public Property HTMLString As String

    Public Property RenderStage As RenderStageEnum

#End Region

#Region "Constructor & Destructor"

    ''' <summary>
    ''' Builds the entry for one section addressed to a contact, leaving DocumentName unset.
    ''' PublishSMS must not be Nothing, because Replace is called on it; every space is removed, so
    ''' "12 34 56" is stored as "123456".
    ''' </summary>
    Friend Sub New(ByVal ContactID As Guid, _
                   ByVal SectionNo As Integer, _
                   ByVal SectionName As String, _
                   ByVal FixedDocument As InsightRenderDocument, _
                   ByVal PublishEmail As String, _
                   ByVal PublishSMS As String, _
                   ByVal PublishDocumentKey As String)
        m_SectionName = SectionName
        m_InsightRenderDocument = FixedDocument
        m_ContactID = ContactID
        m_PublishEmail = PublishEmail
        m_PublishSMS = PublishSMS.Replace(" ", "")
        m_PublishDocumentKey = PublishDocumentKey
        m_DataObject = Nothing
        Me.m_SectionNo = SectionNo
    End Sub

    ''' <summary>
    ''' Builds the entry for an unsplit document: section 1 named "(Single Section)", Guid.Empty as
    ''' contact, empty email and SMS strings, and no document key.
    ''' </summary>
    Friend Sub New(ByVal FixedDocument As InsightRenderDocument)
        m_SectionName = "(Single Section)"
        m_InsightRenderDocument = FixedDocument
        m_ContactID = Guid.Empty
        m_PublishEmail = ""
        m_PublishSMS = ""
        m_DataObject = Nothing
        Me.m_SectionNo = 1
    End Sub
#End Region

End Class

#Region "Event Argumenets"

''' <summary>
''' Event data naming which property changed, for handlers of a property-change event.
''' </summary>
Public Class PropertyValueChangedEventArgs
    Inherits System.EventArgs

#Region "Members"
    Private _PropertyName As String
#End Region

#Region "Properties"

    Public Property PropertyName As String
        Get
            Return _PropertyName
        End Get
        Set(ByVal value As String)
            _PropertyName = value
        End Set
    End Property

#End Region

#Region "Constructor & Destructor"

    ''' <summary>
    ''' Stores the name through the public property exactly as passed, Nothing included, with no
    ''' check.
    ''' </summary>
    Public Sub New(ByVal PropertyName As String)
        MyBase.New()
        Me.PropertyName = PropertyName
    End Sub

#End Region

End Class

''' <summary>
''' Event data for a record card selection, carrying the card's view model, an ILKBaseViewModel and
''' the IsClicked flag together to the handler.
''' </summary>
Public Class RecordCardSelectedEventArgs
    Inherits System.EventArgs

#Region "Members"
    Dim _RecordCardViewModel As IRecordCardBaseViewModel
    Dim _LKViewModel As ILKBaseViewModel
    Dim _IsClicked As Boolean
#End Region

#Region "Properties"

    Public Property RecordCardViewModel As IRecordCardBaseViewModel
        Get
            Return _RecordCardViewModel
        End Get
        Set(ByVal value As IRecordCardBaseViewModel)
            _RecordCardViewModel = value
        End Set
    End Property

    Public Property LKViewModel As ILKBaseViewModel
        Get
            Return _LKViewModel
        End Get
        Set(ByVal value As ILKBaseViewModel)
            _LKViewModel = value
        End Set
    End Property

    Public Property IsClicked As Boolean
        Get
            Return _IsClicked
        End Get
        Set(ByVal value As Boolean)
            _IsClicked = value
        End Set
    End Property

#End Region

#Region "Constructor & Destructor"

    ''' <summary>
    ''' Each argument is stored as given; nothing here checks either view model for Nothing.
    ''' </summary>
    Public Sub New(ByVal RecordCardViewModel As IRecordCardBaseViewModel, ByVal LKViewModel As ILKBaseViewModel, ByVal isClicked As Boolean)
        Me.RecordCardViewModel = RecordCardViewModel
        Me.IsClicked = isClicked
        Me.LKViewModel = LKViewModel
    End Sub

#End Region
End Class

#End Region


''' <summary>
''' Describes one item by kind and name. The constructor overload decides which of FieldDataType,
''' SpecialFieldType or ShapeIconPath is filled, and the others keep their defaults of Nothing or
''' the enum's zero value.
''' </summary>
Public Class FieldExplorerItem
    Private m_FieldExplorerItemType As FieldExplorerItemTypeEnum

    Public ReadOnly Property FieldExplorerItemType() As FieldExplorerItemTypeEnum
        Get
            FieldExplorerItemType = m_FieldExplorerItemType
        End Get
    End Property

    Private m_FieldExplorerItemName As String

    ''' <summary>
    ''' The only member that can change after construction; the kind and the extra detail are
    ''' read-only.
    ''' </summary>
    Public Property FieldExplorerItemName() As String
        Get
            FieldExplorerItemName = m_FieldExplorerItemName
        End Get
        Set(ByVal value As String)
            m_FieldExplorerItemName = value
        End Set
    End Property

    Private m_FieldDataType As Type

    Public ReadOnly Property FieldDataType() As Type
        Get
            FieldDataType = m_FieldDataType
        End Get
    End Property

    Private m_SpecialFieldType As SpecialFieldTypeEnum

    Public ReadOnly Property SpecialFieldType() As SpecialFieldTypeEnum
        Get
            SpecialFieldType = m_SpecialFieldType
        End Get
    End Property

    Private m_ShapeIconPath As String
    Public ReadOnly Property ShapeIconPath() As String
        Get
            ShapeIconPath = m_ShapeIconPath
        End Get
    End Property

    ''' <summary>
    ''' Overload for an item with a data type; SpecialFieldType stays at zero and ShapeIconPath
    ''' stays Nothing.
    ''' </summary>
    Sub New(ByVal FieldExplorerItemType As FieldExplorerItemTypeEnum, ByVal FieldExplorerItemName As String, FieldDataType As Type)
        m_FieldExplorerItemName = FieldExplorerItemName
        m_FieldDataType = FieldDataType
        m_FieldExplorerItemType = FieldExplorerItemType
    End Sub

    ''' <summary>
    ''' Kind and name only; all three optional details keep their defaults.
    ''' </summary>
    Sub New(ByVal FieldExplorerItemType As FieldExplorerItemTypeEnum, ByVal FieldExplorerItemName As String)
        m_FieldExplorerItemName = FieldExplorerItemName
        m_FieldExplorerItemType = FieldExplorerItemType
    End Sub

    ''' <summary>
    ''' Used when the third argument is a SpecialFieldTypeEnum; FieldDataType and ShapeIconPath stay
    ''' Nothing.
    ''' </summary>
    Sub New(ByVal FieldExplorerItemType As FieldExplorerItemTypeEnum, ByVal FieldExplorerItemName As String, SpecialFieldType As SpecialFieldTypeEnum)
        m_FieldExplorerItemType = FieldExplorerItemType
        m_FieldExplorerItemName = FieldExplorerItemName
        m_SpecialFieldType = SpecialFieldType

    End Sub

    ''' <summary>
    ''' Used when the third argument is a String, which is taken as the icon path; FieldDataType
    ''' stays Nothing and SpecialFieldType stays at zero.
    ''' </summary>
    Sub New(ByVal FieldExplorerItemType As FieldExplorerItemTypeEnum, ByVal FieldExplorerItemName As String, ShapeIconPath As String)
        m_FieldExplorerItemType = FieldExplorerItemType
        m_FieldExplorerItemName = FieldExplorerItemName
        m_ShapeIconPath = ShapeIconPath

    End Sub
End Class
