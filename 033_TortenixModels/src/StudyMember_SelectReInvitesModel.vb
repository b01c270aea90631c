Imports Newtonsoft.Json
Imports System.Runtime.Serialization

''' <summary>
''' List row used to re-invite a pupil's payer by e-mail. It carries the recipient address, title
''' and names, the pupil's first name, and the sender, reply-to and enquiry phone details for the
''' message.
''' </summary>
Public Class StudyMember_SelectReInvitesModel
  Inherits Global.Tortenix.Xperios.Core.ListBaseModel


  Public Sub New()

' Here Study, not StudyMember, gets a fresh non-empty ID. StudyMember, Debtor and PupilID start
' as Guid.Empty.
_Study = Guid.NewGuid
_StudyMember = Guid.Empty
_StudyDsc = ""
_Debtor = Guid.Empty
_PupilID = Guid.Empty
' Email starts as an empty string, not Nothing. An unfilled row therefore has a blank recipient
' address, and a check for Nothing alone will not catch it.
_Email = ""
_Title = ""
_FirstName = ""
_LastName = ""
' This ID is nullable, so Nothing means no value at all, which is distinct from Guid.Empty.
' Check HasValue before reading Value, which throws when empty.
_ZendevioContactID = Nothing
_PupilFirstName = ""
' EnquiryTelNo, FromEmail and ReplyEmail also start empty. A message built from an unfilled row
' would have a blank sender and reply-to address.
_EnquiryTelNo = ""
_FromEmail = ""
_ReplyEmail = ""

  End Sub

  ''' <summary>
  ''' Gets or Sets Study
  ''' </summary>
  ''' <value>Study</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property Study As Guid
    Set(value As Guid)
  _Study = value
    End Set
    Get
      Return _Study
    End Get
  End Property
  Private _Study As Guid

  ''' <summary>
  ''' Gets or Sets StudyMember
  ''' </summary>
  ''' <value>StudyMember</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property StudyMember As Guid
    Set(value As Guid)
  _StudyMember = value
    End Set
    Get
      Return _StudyMember
    End Get
  End Property
  Private _StudyMember As Guid

  ''' <summary>
  ''' Gets or Sets StudyDsc
  ''' </summary>
  ''' <value>StudyDsc</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property StudyDsc As String
    Set(value As String)
  _StudyDsc = value
    End Set
    Get
      Return _StudyDsc
    End Get
  End Property
  Private _StudyDsc As String

  ''' <summary>
  ''' Gets or Sets Debtor
  ''' </summary>
  ''' <value>Debtor</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property Debtor As Guid
    Set(value As Guid)
  _Debtor = value
    End Set
    Get
      Return _Debtor
    End Get
  End Property
  Private _Debtor As Guid

  ''' <summary>
  ''' Gets or Sets PupilID
  ''' </summary>
  ''' <value>PupilID</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property PupilID As Guid
    Set(value As Guid)
  _PupilID = value
    End Set
    Get
      Return _PupilID
    End Get
  End Property
  Private _PupilID As Guid

  ''' <summary>
  ''' Gets or Sets Email
  ''' </summary>
  ''' <value>Email</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property Email As String
    Set(value As String)
  _Email = value
    End Set
    Get
      Return _Email
    End Get
  End Property
  Private _Email As String

  ''' <summary>
  ''' Gets or Sets Title
  ''' </summary>
  ''' <value>Title</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property Title As String
    Set(value As String)
  _Title = value
    End Set
    Get
      Return _Title
    End Get
  End Property
  Private _Title As String

  ''' <summary>
  ''' Gets or Sets FirstName
  ''' </summary>
  ''' <value>FirstName</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property FirstName As String
    Set(value As String)
  _FirstName = value
    End Set
    Get
      Return _FirstName
    End Get
  End Property
  Private _FirstName As String

  ''' <summary>
  ''' Gets or Sets LastName
  ''' </summary>
  ''' <value>LastName</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property LastName As String
    Set(value As String)
  _LastName = value
    End Set
    Get
      Return _LastName
    End Get
  End Property
  Private _LastName As String

  ''' <summary>
  ''' Gets or Sets ZendevioContactID
  ''' </summary>
  ''' <value>ZendevioContactID</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property ZendevioContactID As Guid?
    Set(value As Guid?)
  _ZendevioContactID = value
    End Set
    Get
      Return _ZendevioContactID
    End Get
  End Property
  Private _ZendevioContactID As Guid?

  ''' <summary>
  ''' Gets or Sets PupilFirstName
  ''' </summary>
  ''' <value>PupilFirstName</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property PupilFirstName As String
    Set(value As String)
  _PupilFirstName = value
    End Set
    Get
      Return _PupilFirstName
    End Get
  End Property
  Private _PupilFirstName As String

  ''' <summary>
  ''' Gets or Sets EnquiryTelNo
  ''' </summary>
  ''' <value>EnquiryTelNo</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property EnquiryTelNo As String
    Set(value As String)
  _EnquiryTelNo = value
    End Set
    Get
      Return _EnquiryTelNo
    End Get
  End Property
  Private _EnquiryTelNo As String

  ''' <summary>
  ''' Gets or Sets FromEmail
  ''' </summary>
  ''' <value>FromEmail</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property FromEmail As String
    Set(value As String)
  _FromEmail = value
    End Set
    Get
      Return _FromEmail
    End Get
  End Property
  Private _FromEmail As String

  ''' <summary>
  ''' Gets or Sets ReplyEmail
  ''' </summary>
  ''' <value>ReplyEmail</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property ReplyEmail As String
    Set(value As String)
  _ReplyEmail = value
    End Set
    Get
      Return _ReplyEmail
    End Get
  End Property
  Private _ReplyEmail As String

End Class
