Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' An e-mail to send from a template (DLRefundViewModel.SendRefundIssuedEmailAsync): its recipient,
''' its template and the data the template fills in, by name.
''' </summary>
Public Class EmailContextViewModel

    ''' <summary>
    ''' How the e-mail's dialog was left: Cancel sends nothing.
    ''' </summary>
    Public Property ExitStatus As ExitStatusEnum = ExitStatusEnum.OK

    Public Property ToName As String = ""
    Public Property ToEmailAddress As String = ""
    Public Property ToUserID As Guid?

    ''' <summary>
    ''' The template the e-mail is written from (RefundIssued ...).
    ''' </summary>
    Public Property EmailTemplateName As String = ""

    ''' <summary>
    ''' Which of the sender's contacts get a copy (NoSend: none).
    ''' </summary>
    Public Property FromContactTypes As XperiosType.EmailMonitorContactTypes

    ''' <summary>
    ''' The data the template fills in, by name, in the order added.
    ''' </summary>
    Public ReadOnly Property DataObjects As New List(Of KeyValuePair(Of String, Object))

    Public Sub AddDataObject(Name As String, Value As Object)
        DataObjects.Add(New KeyValuePair(Of String, Object)(Name, Value))
    End Sub

End Class

''' <summary>
''' How a dialog was left.
''' </summary>
Public Enum ExitStatusEnum
    OK = 0
    Cancel = 1
End Enum

''' <summary>
''' Kinds the mail settings are given in.
''' </summary>
Public NotInheritable Class XperiosType

    ''' <summary>
    ''' Which of the sender's contacts get a copy of an e-mail.
    ''' </summary>
    Public Enum EmailMonitorContactTypes
        NoSend = 0
    End Enum

End Class

''' <summary>
''' The program's modal dialogs for new items (XperiosViewModel.ModalManagerViewModel).
''' </summary>
Public Class ModalManagerViewModel

    ''' <summary>
    ''' A new item taken through its dialog. No dialog view stands for an e-mail context in this
    ''' program, so the item goes on as filled, with the exit status it holds.
    ''' </summary>
    Public Function AddNew(Of T)(Item As T, Optional DialogName As String = "") As Task(Of T)
        Return Task.FromResult(Item)
    End Function

End Class

''' <summary>
''' The program's users and mail (XperiosViewModel.CoreManagerViewModel).
''' </summary>
Public Class CoreManagerViewModel

    ''' <summary>
    ''' The user UserID with their contact (name and e-mail), read through UserProxy; Nothing when
    ''' no such user is read. IncludeDependants: the user's rights and groups read with them.
    ''' </summary>
    Public Async Function GetUserModelAsync(UserID As Guid, Optional IncludeContact As Boolean = True, Optional IncludeDependants As Boolean = False) As Task(Of UserModel)
        Using Proxy As New UserProxy
            Dim Reply = Await Proxy.GetUserModelAsync(UserID, If(IncludeDependants, -1, 0), IncludeContact)
            Return If(Reply.Success, Reply.Model, Nothing)
        End Using
    End Function

    ''' <summary>
    ''' Sends the e-mail through the program's standard mail (ContactActivityProxy.CreateEmailAsync):
    ''' from the configured sender (FromEmail, else the signed-in user's e-mail) to the context's
    ''' recipient, written from its template, whose data go as the substitution tags and values
    ''' (|-separated, in the order added; a model among them, such as the product's settings, the
    ''' server holds itself and is not sent). The mail is linked to the communication link type of
    ''' the template's name and to the TransID data, when given.
    ''' </summary>
    Public Async Function SendEmailAsync(EmailContext As EmailContextViewModel) As Task(Of ServerReplyContext)
        Dim FromEmail As String = If(XperiosViewModel.CurrentConfiguration?.FromEmail, "")
        If FromEmail = "" Then FromEmail = XperiosViewModel.CurrentUserModel.ContactModel.Email
        Dim Data = EmailContext.DataObjects.Where(Function(x) Not TypeOf x.Value Is IBaseModel).ToList
        Dim Tags = String.Join("|", Data.Select(Function(x) x.Key))
        Dim Values = String.Join("|", Data.Select(Function(x) If(x.Value, "").ToString))
        Dim LinkType As CommunicationInfoModel.CommunicationLinkTypeEnum
        [Enum].TryParse(EmailContext.EmailTemplateName, LinkType)
        Dim LinkID As Guid? = EmailContext.DataObjects.Where(Function(x) x.Key = "TransID").Select(Function(x) CType(x.Value, Guid?)).FirstOrDefault
        Using Proxy As New ContactActivityProxy
            Return Await Proxy.CreateEmailAsync(XperiosViewModel.CurrentUserModel.UserID, FromEmail, EmailContext.ToEmailAddress, EmailContext.EmailTemplateName,
                                                TemplateContentType(EmailContext.EmailTemplateName), EmailContext.EmailTemplateName,
                                                If(EmailContext.ToUserID, Guid.Empty), EmailContext.ToUserID, Tags, Values, LinkType, LinkID, Nothing)
        End Using
    End Function

    ''' <summary>
    ''' The kind of message a template writes (RefundIssued: the refund's success notice).
    ''' </summary>
    Private Function TemplateContentType(TemplateName As String) As MessageContentTemplateModel.MessageContentTypeEnum
        Select Case TemplateName
            Case "RefundIssued" : Return MessageContentTemplateModel.MessageContentTypeEnum.RefundSuccess
        End Select
        Return Nothing
    End Function

End Class
