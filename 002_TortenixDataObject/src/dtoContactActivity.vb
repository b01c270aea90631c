' Data contract for one contact activity, such as a note, call, email, text, letter or task. It
' carries the user and contact, timing, message addressing, delivery outcome and attachments.
Imports System.Runtime.Serialization


<Serializable()> _
<DataContract> _
Public Class dtoContactActivity

    <DataMember()> _
    Public Property ContactActivityID As Guid

    ''' <summary>
    ''' Entity record User Id
    ''' </summary>
    <DataMember()> _
    Public Property UserID As Guid


    <DataMember()> _
    Public Property UserName As String

    ''' <summary>
    ''' Entity record Start date time stamp
    ''' </summary>
    <DataMember()> _
    Public Property DateStamp As DateTime
    <DataMember()> _
     Public Property ScheduledTime As Date
    <DataMember()> _
     Public Property Completed As Date

    <DataMember()> _
    Public Property Subject As String

    ''' <summary>
    ''' Notes may not always be downloaded, just check this property for notes are returned
    ''' </summary>
    <DataMember()> _
    Public Property NotesLoaded As Boolean

    <DataMember()> _
    Public Property Notes As String

    <DataMember()> _
    Public Property ContactID As Guid

    <DataMember()> _
    Public Property Annotation As String


    <DataMember()> _
    Public Property ContactActivityType As ContactActivityTypeEnum

    <DataMember()> _
      Public Property Attachment As Boolean
    ''' <summary>
    ''' Nullable, so an activity can exist with no recipient recorded.
    ''' </summary>
    <DataMember()> _
    Public Property Recipient As Nullable(Of Guid)

    <DataMember()> _
     Public Property RecipientName As String
    <DataMember()> _
Public Property Email As String

    <DataMember()> _
   Public Property CCMail As String

    <DataMember()> _
     Public Property BCCMail As String

    <DataMember()> _
    Public Property SMSNo As String
    <DataMember()> _
       Public Property DeliveryStatus As String
    <DataMember()> _
     Public Property ErrorMessage As String

    <DataMember()> _
    Public Property SMSMessageID As Int32

    <DataMember()> _
      Public Property ContactActivityAttachments As List(Of dtoContactActivityAttachment)

    Public Sub New()
        ' Gives callers an empty list to add to without a null check; a DataContractSerializer,
        ' which skips constructors, does not run this, so a payload without the member leaves the
        ' list Nothing.
        Me.ContactActivityAttachments = New List(Of dtoContactActivityAttachment)
    End Sub

    ''' <summary>
    ''' Each member has an explicit number, so reordering members does not change their values.
    ''' </summary>
    Public Enum ContactActivityTypeEnum

        DebtorsLetter = 0
        Note = 1
        PhoneCall = 2
        PhoneCallReceived = 3
        EmailSent = 4
        EmailReceived = 5
        TextSent = 6
        TextReceived = 7
        LetterSent = 8
        LetterReceived = 9
        Task = 10

    End Enum


End Class
