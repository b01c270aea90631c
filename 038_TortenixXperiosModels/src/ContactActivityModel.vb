' Builds and holds one contact activity record, such as a sent email, together with its recipient
' items and attachments. The activity's ContactActivity Guid is the key that every item and
' attachment created here copies, which ties the children to their parent. The two shared
' CreateContactActivityModel overloads assemble an EmailSent activity from either recipient lists
' or a single address. The nested enum supplies the Integer codes stored in ContactActivityType.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports Tortenix.Xperios.Core

Public Class ContactActivityModel
    Inherits ListBaseModel

    ''' <summary>
    ''' Key of the activity; AddContactActivityItem, AddContactActivityAttachment and both factories
    ''' copy it into each child, so changing it after children exist leaves them pointing at the old
    ''' value.
    ''' </summary>
    <DataMember()> Public Property ContactActivity As Guid
    <DataMember()> Public Property Subject As String
    <DataMember()> Public Property UserID As Guid
    <DataMember()> Public Property DateStamp As DateTime
    <DataMember()> Public Property ScheduledTime As DateTime?
    <DataMember()> Public Property Completed As DateTime?
    <DataMember()> Public Property ContactActivityType As Integer
    <DataMember()> Public Property CCMail As String
    <DataMember()> Public Property BCCMail As String
    <DataMember()> Public Property PlainContent As String
    <DataMember()> Public Property HTMLContent As String
    <DataMember()> Public Property EmailTemplateType As Integer
    <DataMember()> Public Property EmailTemplate As Guid?
    <DataMember()> Public Property SecureMessageSenderID As Guid?


    <DataMember()> Public Property SubstitutionTags As String
    <DataMember()> Public Property FromAddress As String
    <DataMember()> Public Property ProviderMessageID As String
    <DataMember()> Public Property CampaignStage As Guid?
    <DataMember()> Public Property SMSSendResultCode As Integer
    <DataMember()> Public Property NoOfMessageCredits As Integer

    <DataMember()> Public Property ContactActivityItemModels As List(Of ContactActivityItemModel)
    <DataMember()> Public Property ContactActivityAttachmentModels As List(Of ContactActivityAttachmentModel)

    ''' <summary>
    ''' Every string starts as "" rather than Nothing and both child lists start empty, so the Add
    ''' methods and the factories can append straight away; DateStamp takes the local time at
    ''' construction.
    ''' </summary>
    Public Sub New()
        ContactActivity = Guid.NewGuid
        Subject = ""
        UserID = Guid.Empty
        DateStamp = DateTime.Now
        ScheduledTime = Nothing
        Completed = Nothing
        ContactActivityType = 0
        CCMail = ""
        BCCMail = ""
        PlainContent = ""
        HTMLContent = ""
        ' This stores 0, the Integer value of All, converted into the Integer property.
        EmailTemplateType = ContactActivityModel.ContactActivityTypeEnum.All

        EmailTemplate = Nothing
        SecureMessageSenderID = Nothing
        SubstitutionTags = ""
        FromAddress = ""
        ProviderMessageID = ""
        CampaignStage = Nothing
        SMSSendResultCode = 0
        NoOfMessageCredits = 0

        ContactActivityItemModels = New List(Of ContactActivityItemModel)
        ContactActivityAttachmentModels = New List(Of ContactActivityAttachmentModel)

    End Sub

    ''' <summary>
    ''' Returns the new, already linked and listed item so the caller only fills in recipient
    ''' fields; calling it twice adds two separate items.
    ''' </summary>
    Public Function AddContactActivityItem() As ContactActivityItemModel
        Dim lModel As New ContactActivityItemModel
        lModel.ContactActivity = ContactActivity
        ContactActivityItemModels.Add(lModel)
        Return lModel
    End Function

    ''' <summary>
    ''' Same pattern as AddContactActivityItem, for attachments.
    ''' </summary>
    Public Function AddContactActivityAttachment() As ContactActivityAttachmentModel
        Dim lModel As New ContactActivityAttachmentModel
        lModel.ContactActivity = ContactActivity
        ContactActivityAttachmentModels.Add(lModel)
        Return lModel
    End Function

    ''' <summary>
    ''' Values are not in declaration order, and several names below are aliases sharing another
    ''' member's value, so a stored 6 cannot tell SMS, Page or Textsent apart.
    ''' </summary>
    Public Enum ContactActivityTypeEnum
        <Description("All")> All = 0
        <Description("Note")> Note = 1
        <Description("Task")> Task = 10

        <Description("Message With Email Notification")> MessageWithEmailNotification = 11
        ' A secure message is the portal message with its email notification.
        SendSecureMessage = MessageWithEmailNotification
        SecureMessage = MessageWithEmailNotification
        <Description("Message With Email and SMS Notification")> MessageWithEmailAndSMSNotification = 13

        <Description("PhoneCall")> PhoneCall = 2
        <Description("PhoneCall Received")> PhoneCallReceived = 3

        <Description("Email Sent")> EmailSent = 4
        <Description("Email Received")> EmailReceived = 5

        <Description("Text sent")> Textsent = 6
        <Description("Text Received")> TextReceived = 7

        <Description("Letter Sent")> LetterSent = 8
        <Description("Letter Received")> LetterReceived = 9
        ' A withdrawal from an activity (PupilActivityViewModelCollection.WithdrawalPupilActivityAsync).
        <Description("Withdraw")> Withdraw = 14

        ' The view models' spellings: a sent email, a phone call, and texts (SMS, pages, delivery
        ' and marketing texts) sent from the program.
        Email = EmailSent
        Phone = PhoneCall
        SMS = Textsent
        TextMessage = Textsent
        SendSMS = Textsent
        DeliverySMS = Textsent
        SMSMarketing = Textsent
        Page = Textsent

    End Enum

    ''' <summary>
    ''' Not set by the constructor or either factory, so it stays False unless a caller sets it.
    ''' </summary>
    Property EmailDiverted As Boolean

    ''' <summary>
    ''' ToEmailList must not be Nothing because the For Each reads it directly; the CC and BCC lists
    ''' and Attachments may be Nothing. CCMail and BCCMail receive ";"-joined address strings, while
    ''' the per-recipient detail goes into the items. Unlike the single-address overload, this one
    ''' leaves ObjectState unset on the activity and its items.
    ''' </summary>
    Shared Function CreateContactActivityModel(UserID As Guid, FromEmail As String, ToEmailList As List(Of CommunicationInfoModel), CcEmailList As List(Of CommunicationInfoModel), BccEmailList As List(Of CommunicationInfoModel), Subject As String, MessageContentType As MessageContentTemplateModel.MessageContentTypeEnum, EmailTemplateContent As String, SubstitutionTags As String,
                                               Optional ScheduledDateTime As DateTime? = Nothing, Optional Attachments As List(Of ContactActivityAttachmentModel) = Nothing) As ContactActivityModel

        Dim lContactActivityModel = New ContactActivityModel With {.ContactActivity = Guid.NewGuid, .ContactActivityType = ContactActivityModel.ContactActivityTypeEnum.EmailSent, .FromAddress = FromEmail, .Subject = Subject, .BCCMail = ContactActivityModel.ConvertEmailListToString(BccEmailList), .CCMail = ContactActivityModel.ConvertEmailListToString(CcEmailList), .PlainContent = "", .HTMLContent = EmailTemplateContent,
            .EmailTemplateType = MessageContentType, .UserID = UserID, .ScheduledTime = ScheduledDateTime, .SubstitutionTags = SubstitutionTags}

        ' Each To recipient adds its own item and then one BCC item and one CC item per address in
        ' those lists, so 2 To, 1 BCC and 1 CC give 2 × (1 + 1 + 1) = 6 items. Each CC and BCC
        ' copy reuses the current To recipient's SubstitutionValues.
        For Each lToEmailModel In ToEmailList

            Dim lSubstitutionVals As String = lToEmailModel.SubstitutionValues

            Dim lContactActivityItemModel As New ContactActivityItemModel With {.ContactActivity = lContactActivityModel.ContactActivity, .ToAddress = lToEmailModel.Email, .ContactID = lToEmailModel.ContactID.Value, .Recipient = lToEmailModel.Recipient, .SubstitutionValues = lSubstitutionVals, .LinkType = lToEmailModel.LinkType, .LinkID = lToEmailModel.LinkID, .CCopy = False, .BCCopy = False}
            lContactActivityModel.ContactActivityItemModels.Add(lContactActivityItemModel)

            If BccEmailList IsNot Nothing Then
                For Each lBCCCommModel In BccEmailList
                    ' BCC and CC items leave Recipient unset; CCopy and BCCopy mark which kind of
                    ' copy each one is.
                    Dim lContactActivityItemModel2 As New ContactActivityItemModel With {.ContactActivity = lContactActivityItemModel.ContactActivity, .ToAddress = lBCCCommModel.Email, .ContactID = lBCCCommModel.ContactID.Value, .SubstitutionValues = lSubstitutionVals, .LinkType = lBCCCommModel.LinkType, .LinkID = lBCCCommModel.LinkID, .CCopy = False, .BCCopy = True}
                    lContactActivityModel.ContactActivityItemModels.Add(lContactActivityItemModel2)
                Next
            End If

            If CcEmailList IsNot Nothing Then
                For Each lCCCommModel In CcEmailList
                    Dim lContactActivityItemModel2 As New ContactActivityItemModel With {.ContactActivity = lContactActivityItemModel.ContactActivity, .ToAddress = lCCCommModel.Email, .ContactID = lCCCommModel.ContactID.Value, .SubstitutionValues = lSubstitutionVals, .LinkType = lCCCommModel.LinkType, .LinkID = lCCCommModel.LinkID, .CCopy = True, .BCCopy = False}
                    lContactActivityModel.ContactActivityItemModels.Add(lContactActivityItemModel2)
                Next
            End If


        Next
        ' The caller's attachment objects are reused: each is re-pointed at the new activity's key
        ' and added to its list.
        If Attachments IsNot Nothing Then
            For Each lAttachmentModel In Attachments
                lAttachmentModel.ContactActivity = lContactActivityModel.ContactActivity
                lContactActivityModel.ContactActivityAttachmentModels.Add(lAttachmentModel)
            Next
        End If

        Return lContactActivityModel
    End Function

    ''' <summary>
    ''' Creates an activity with exactly one item, with empty CC and BCC strings. Unlike the list
    ''' overload, the activity, its item and each attachment are marked ObjectStateEnum.Added.
    ''' </summary>
    Shared Function CreateContactActivityModel(UserID As Guid, FromEmail As String, ToEmail As String, ContactID As Guid, Recipient As Guid?, Subject As String, MessageContentType As MessageContentTemplateModel.MessageContentTypeEnum, EmailTemplateContent As String, SubstitutionTags As String, SubstitutionValues As String, LinkType As Integer, LinkID As Guid?,
                                               Optional ScheduledDateTime As DateTime? = Nothing, Optional Attachments As List(Of ContactActivityAttachmentModel) = Nothing) As ContactActivityModel

        Dim lContactActivityModel = New ContactActivityModel With {.ContactActivity = Guid.NewGuid, .ContactActivityType = ContactActivityModel.ContactActivityTypeEnum.EmailSent, .FromAddress = FromEmail, .Subject = Subject, .BCCMail = "", .CCMail = "", .PlainContent = "", .HTMLContent = EmailTemplateContent,
            .EmailTemplateType = MessageContentType, .UserID = UserID, .ScheduledTime = ScheduledDateTime, .SubstitutionTags = SubstitutionTags, .ObjectState = DataEnums.ObjectStateEnum.Added}
        Dim lContactActivityItemModel2 As New ContactActivityItemModel With {.ContactActivity = lContactActivityModel.ContactActivity, .ToAddress = ToEmail, .ContactID = ContactID, .Recipient = Recipient, .SubstitutionValues = SubstitutionValues, .LinkType = LinkType, .LinkID = LinkID, .ObjectState = DataEnums.ObjectStateEnum.Added}
        lContactActivityModel.ContactActivityItemModels.Add(lContactActivityItemModel2)
        If Attachments IsNot Nothing Then
            For Each lAttachmentModel In Attachments
                lAttachmentModel.ContactActivity = lContactActivityModel.ContactActivity
                lAttachmentModel.ObjectState = DataEnums.ObjectStateEnum.Added
                lContactActivityModel.ContactActivityAttachmentModels.Add(lAttachmentModel)
            Next
        End If

        Return lContactActivityModel
    End Function

    ''' <summary>
    ''' Joins the Email values with ";" and no trailing separator, so "A" and "B" give "A;B", while
    ''' an empty or Nothing list gives "".
    ''' </summary>
    Private Shared Function ConvertEmailListToString(CommunicationInfoList As List(Of CommunicationInfoModel)) As String
        Dim vlResult As String = ""
        If CommunicationInfoList IsNot Nothing Then
            For Each lCommunicationInfoModel In CommunicationInfoList
                ' The separator depends on the text built so far, not on the position in the list,
                ' so a leading empty Email adds none: "" then "B" gives "B".
                If vlResult <> "" Then
                    vlResult = vlResult & ";"
                End If
                vlResult = vlResult & lCommunicationInfoModel.Email
            Next
        End If

        Return vlResult
    End Function

End Class
