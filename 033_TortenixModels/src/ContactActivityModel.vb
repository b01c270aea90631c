' Builds contact-activity records whose child items and attachments carry the parent's
' ContactActivity key. PrepareMail turns a sender, recipient lists and message content into a new
' EmailSent activity. It adds one item per To, Bcc and Cc recipient, marked by CCopy/BCCopy flags,
' and stores semicolon-joined Cc and Bcc addresses on the parent. Supplied attachments are linked
' to the new key. The single-recipient overload wraps its recipient in a list and delegates to the
' full overload.
Imports Tortenix.Core
Partial Public Class ContactActivityModel
    Inherits ListBaseModel
#Region "Add Child Items"
    ''' <summary>
    ''' The new item takes this activity's current key and is appended before being returned, so the
    ''' caller only fills in the remaining fields.
    ''' </summary>
    Public Function AddContactActivityItem() As ContactActivityItemModel
        Dim Item As New ContactActivityItemModel
        Item.ContactActivity = Me.ContactActivity
        Me.ContactActivityItemModels.Add(Item)
        Return Item
    End Function
    Public Function AddContactActivityAttachment() As ContactActivityAttachmentModel
        Dim Item As New ContactActivityAttachmentModel
        Item.ContactActivity = Me.ContactActivity
        Me.ContactActivityAttachmentModels.Add(Item)
        Return Item
    End Function
#End Region

    Enum ContactActivityTypeEnum
        Note = 1
        PhoneCall = 2
        PhoneCallReceived = 3
        EmailSent = 4
        EmailReceived = 5
        TextSent = 6
        TextReceived = 7
        LetterSent = 8
        LetterReceived = 9
        ' The task entry has the number the current program gives it.
        Task = 10
        ''' <summary>
        ''' PhoneCallMade is an alias of PhoneCall, so both names stand for the value 2 and compare
        ''' equal.
        ''' </summary>
        PhoneCallMade = PhoneCall
    End Enum
    ''' <summary>
    ''' Passes Nothing for the Cc and Bcc lists, so the result has one item and empty CCMail and
    ''' BCCMail strings.
    ''' </summary>
    Public Shared Function PrepareMail(ByVal UserID As Guid?, ByVal FromEmail As String, ByVal CommunicationInfo As CommunicationInfo, ByVal Subject As String, ByVal PlainContent As String, ByVal HTMLContent As String, SubstitutionTags As String, ByVal SubstitutionValues As String, Optional ByVal Attachments As List(Of ContactActivityAttachmentModel) = Nothing) As ContactActivityModel
        Dim List As New List(Of CommunicationInfo)
        List.Add(CommunicationInfo)
        Return PrepareMail(UserID, FromEmail, List, Nothing, Nothing, Subject, PlainContent, HTMLContent, SubstitutionTags, SubstitutionValues, Attachments)
    End Function
    Public Shared Function PrepareMail(ByVal UserID As Guid?, ByVal FromEmail As String, ByVal ToEmailList As List(Of CommunicationInfo), ByVal CcEmailList As List(Of CommunicationInfo), ByVal BccEmailList As List(Of CommunicationInfo), ByVal Subject As String, ByVal PlainContent As String, ByVal HTMLContent As String, SubstitutionTags As String, ByVal SubstitutionValues As String, Optional ByVal Attachments As List(Of ContactActivityAttachmentModel) = Nothing) As ContactActivityModel
        ' A fresh Guid is made on each call, and every item and attachment added below is stamped
        ' with it. Substitution tags live on the parent, while the values are copied onto each
        ' recipient item.
        Dim Post As New ContactActivityModel With {
            .ContactActivity = Guid.NewGuid(),
            .ContactActivityType = ContactActivityTypeEnum.EmailSent,
            .FromAddress = FromEmail,
            .Subject = Subject,
            .BCCMail = ConvertEmailListToString(BccEmailList),
            .CCMail = ConvertEmailListToString(CcEmailList),
            .PlainContent = PlainContent,
            .HTMLContent = HTMLContent,
            .UserID = UserID,
            .SubstitutionTags = SubstitutionTags
        }
        ' ToEmailList is iterated without a Nothing check, unlike the Cc and Bcc lists, so it must
        ' be supplied. Each To recipient gets an item with both flags 0.
        For Each Info As CommunicationInfo In ToEmailList
            Dim ToInfo As New ContactActivityItemModel With {
                .ContactActivity = Post.ContactActivity,
                .ToAddress = Info.Email,
                .ContactID = Info.ContactID,
                .SubstitutionValues = SubstitutionValues,
                .LinkType = Info.LinkType,
                .LinkID = Info.LinkID,
                .CCopy = 0,
                .BCCopy = 0
            }
            Post.ContactActivityItemModels.Add(ToInfo)
        Next
            ' Bcc items are added before Cc items, so the item order is To, then Bcc, then Cc. Bcc
            ' recipients appear both here with BCCopy = 1 and in the parent's BCCMail string.
            If BccEmailList IsNot Nothing Then
                For Each Bcc As CommunicationInfo In BccEmailList
                    Dim BCCInfo As New ContactActivityItemModel With {
                        .ContactActivity = Post.ContactActivity,
                        .ToAddress = Bcc.Email,
                        .ContactID = Bcc.ContactID,
                        .SubstitutionValues = SubstitutionValues,
                        .LinkType = Bcc.LinkType,
                        .LinkID = Bcc.LinkID,
                        .CCopy = 0,
                        .BCCopy = 1
                    }
                    Post.ContactActivityItemModels.Add(BCCInfo)
                Next
            End If
            If CcEmailList IsNot Nothing Then
                For Each Cc As CommunicationInfo In CcEmailList
                    Dim CCInfo As New ContactActivityItemModel With {
                        .ContactActivity = Post.ContactActivity,
                        .ToAddress = Cc.Email,
                        .ContactID = Cc.ContactID,
                        .SubstitutionValues = SubstitutionValues,
                        .LinkType = Cc.LinkType,
                        .LinkID = Cc.LinkID,
                        .CCopy = 1,
                        .BCCopy = 0
                    }
                    Post.ContactActivityItemModels.Add(CCInfo)
                Next
            End If
        ' The caller's attachment objects are changed in place: each is re-pointed at the new key
        ' and added as is.
        If Attachments IsNot Nothing Then
            For Each Attachment As ContactActivityAttachmentModel In Attachments
                Attachment.ContactActivity = Post.ContactActivity
                Post.ContactActivityAttachmentModels.Add(Attachment)
            Next
        End If
        Return Post
    End Function
    ''' <summary>
    ''' Joins addresses with ";" only between entries, e.g. "a@x" and "b@y" give "a@x;b@y". A
    ''' Nothing or empty list gives "". Because the check is Out &lt;&gt; "", an empty first address
    ''' adds no separator, so "" then "b@y" gives "b@y".
    ''' </summary>
    Private Shared Function ConvertEmailListToString(ByVal CommunicationInfoList As List(Of CommunicationInfo)) As String
        Dim Out As String = ""
        If CommunicationInfoList IsNot Nothing Then
            For Each Info As CommunicationInfo In CommunicationInfoList
                If Out <> "" Then
                    Out += ";"
                End If
                Out += Info.Email
            Next
        End If
        Return Out
    End Function
End Class
