' Carries the per-recipient data for one section of a rendered Insight document. It holds the
' recipient contact, the email and SMS targets, the publish method and notification choice, the
' publish status and result, and the render stage. Two Friend constructors fill it. One serves a
' specific contact and section and strips spaces from the SMS number. The other serves a
' single-section document with no contact, empty addresses and section number 1. Every other value
' is a plain read-write property with no checks, and SectionNo can only be set at construction.
Imports Tortenix.Models

''' <summary>
''' Manages the Publishing of a Rendered Insight Document to one or more recepients
''' </summary>
''' <remarks></remarks>
Public Class InsightDocumentData

  ''' <summary>
  ''' NotRendered has value 0, and neither constructor sets RenderStage, so every new instance
  ''' starts as NotRendered.
  ''' </summary>
  Public Enum RenderStageEnum
    NotRendered
    Rendering
    Rendered
  End Enum


  Private m_DocumentName As String
  Private m_SectionName As String
  ''' <summary>
  ''' Neither constructor sets the publish method, notification method or status, so they hold their
  ''' enums' zero values until a caller assigns them.
  ''' </summary>
  Private m_PublishMethod As PublishMethodEnum
  Private m_PortalPublishNotificationMethod As PortalPublishNotificationMethodEnum
  Private m_PublishEmail As String
  Private m_PublishSMS As String
  Private m_PublishStatus As PublishStatusEnum
  Private m_PublishResult As String
  Private m_PublishDocumentKey As String
  Private m_ContactID As Guid

  Private m_InsightRenderDocument As InsightRenderDocument
  ''' <summary>
  ''' Set only in the constructors: taken from the caller in the per-contact form, and fixed at 1 in
  ''' the single-section form.
  ''' </summary>
  Private m_SectionNo As Integer
  Private m_Signature As String
  Private m_DataObject As Object
  Public Property DocumentName As String
    Get
      Return Me.m_DocumentName
    End Get
    Set
      Me.m_DocumentName = Value
    End Set
  End Property


  Public Property SectionName As String
    Get
      Return Me.m_SectionName
    End Get
    Set
      Me.m_SectionName = Value
    End Set
  End Property

  Public Property PublishDocumentKey As String
    Get
      Return Me.m_PublishDocumentKey
    End Get
    Set
      Me.m_PublishDocumentKey = Value
    End Set
  End Property


  Public Property PublishMethod As PublishMethodEnum
    Get
      Return Me.m_PublishMethod
    End Get
    Set(value As PublishMethodEnum)
      Me.m_PublishMethod = value
    End Set
  End Property


  Public Property PortalPublishNotificationMethod As PortalPublishNotificationMethodEnum
    Get
      Return Me.m_PortalPublishNotificationMethod
    End Get
    Set(value As PortalPublishNotificationMethodEnum)
      Me.m_PortalPublishNotificationMethod = value
    End Set
  End Property


  Public Property PublishEmail As String
    Get
      Return Me.m_PublishEmail
    End Get
    Set
      Me.m_PublishEmail = Value
    End Set
  End Property

  Public Property PublishSMS As String
    Get
      Return Me.m_PublishSMS
    End Get
    Set
      Me.m_PublishSMS = Value
    End Set
  End Property


  Public Property PublishStatus As PublishStatusEnum
    Get
      Return Me.m_PublishStatus
    End Get
    Set(value As PublishStatusEnum)
      Me.m_PublishStatus = value
    End Set
  End Property

  ''' <summary>
  ''' The public name is plural while its backing field is singular; both refer to the same single
  ''' string.
  ''' </summary>
  Public Property PublishResults As String
    Get
      Return Me.m_PublishResult
    End Get
    Set(value As String)
      Me.m_PublishResult = value
    End Set
  End Property

  Public Property ContactID As Guid
    Get
      Return Me.m_ContactID
    End Get
    Set
      Me.m_ContactID = Value
    End Set
  End Property

  Public Property InsightRenderDocument As InsightRenderDocument
    Get
      Return Me.m_InsightRenderDocument
    End Get
    Set
      Me.m_InsightRenderDocument = Value
    End Set
  End Property


  Public Property DataObject As Object
    Get
      Return Me.m_DataObject
    End Get
    Set(value As Object)
      Me.m_DataObject = value
    End Set
  End Property

  Public ReadOnly Property SectionNo As Integer
    Get
      Return m_SectionNo
    End Get
  End Property

  ''' <summary>
  ''' Not set by either constructor, so it stays Nothing until a caller assigns the rendered HTML.
  ''' </summary>
  Public Property HTMLString As String

  Public Property RenderStage As RenderStageEnum

  ''' <summary>
  ''' PublishSMS must not be Nothing, because Replace is called on it directly. PublishEmail and
  ''' PublishDocumentKey are stored as given.
  ''' </summary>
  Friend Sub New(ContactID As Guid, SectionNo As Integer,
                 SectionName As String, FixedDocument As InsightRenderDocument,
                 PublishEmail As String, PublishSMS As String, PublishDocumentKey As String)

    Me.SectionName = SectionName
    Me.InsightRenderDocument = FixedDocument
    Me.ContactID = ContactID
    Me.PublishEmail = PublishEmail
    ' Only ordinary spaces are removed. For example, "07 700 900" becomes "07700900", while tabs
    ' or dashes are kept.
    Me.PublishSMS = PublishSMS.Replace(" ", "") 'Strip blank spaces in SMS numbers
    Me.PublishDocumentKey = PublishDocumentKey
    Me.DataObject = Nothing

    m_SectionNo = SectionNo

  End Sub


  ''' <summary>
  ''' PublishDocumentKey is not assigned here, so it stays Nothing for single-section documents.
  ''' </summary>
  Friend Sub New(FixedDocument As InsightRenderDocument)

    Me.SectionName = "(Single Section)"
    Me.InsightRenderDocument = FixedDocument
    ' No contact is associated with a single-section document, so ContactID is Guid.Empty.
    Me.ContactID = Guid.Empty
    Me.PublishEmail = ""
    Me.PublishSMS = ""
    Me.DataObject = Nothing

    m_SectionNo = 1

  End Sub

End Class
