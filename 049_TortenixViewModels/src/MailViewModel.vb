' Backs a mail-compose dialog (MailViewModel) and carries the bindable fields of one notification
' (NotificationViewModel). In the mail dialog, bound properties hold the sender, the recipient
' lists, the subject and the body. Every button goes through GenericCommand, which routes on a
' string parameter. "Attach" reads the chosen files into two lists that are kept in step: a model
' list, which is what gets sent, and an observable list for display. "Send" packs the state into a
' ContactActivityViewModelCollection, awaits the server reply, then closes the dialog on success
' or shows the error and stays open.
Imports System.Collections.ObjectModel
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Zendevio.Models

#Region "Mail Section"

Public Class MailViewModel
    Inherits DialogWindowBaseViewModel

    ''' <summary>
    ''' Attachment models handed to SendMail. The constructor creates this list, so Attach and
    ''' SendMail can use it without a null check. Only Attach adds to it.
    ''' </summary>
    Private ContactActivityAttachmentModelList As List(Of ContactActivityAttachmentModel)
    ''' <summary>
    ''' Display list for the attachments. Each entry wraps the same model instance that Attach adds
    ''' to ContactActivityAttachmentModelList, and the two lists are kept in step only there.
    ''' </summary>
    Private m_ContactActivityAttachmentViewModelList As ObservableCollection(Of ContactActivityAttachmentViewModel) = New ObservableCollection(Of ContactActivityAttachmentViewModel)()
    Public Property ContactActivityAttachmentViewModelList() As ObservableCollection(Of ContactActivityAttachmentViewModel)
        Get
            Return m_ContactActivityAttachmentViewModelList
        End Get
        Set(ByVal value As ObservableCollection(Of ContactActivityAttachmentViewModel))
            ' Setters in this file raise their notification only when ChangePropertyValue returns
            ' True, so listeners are not told about a write they cannot observe.
            If ChangePropertyValue(Of ObservableCollection(Of ContactActivityAttachmentViewModel))(m_ContactActivityAttachmentViewModelList, value, "") Then
                RaisePropertyChanged("ContactActivityAttachmentViewModelList")
            End If

        End Set
    End Property

    Private m_SelectedContactActivityAttachmentViewModel As ContactActivityAttachmentViewModel
    Public Property SelectedContactActivityAttachmentViewModel() As ContactActivityAttachmentViewModel
        Get
            Return m_SelectedContactActivityAttachmentViewModel
        End Get
        Set(ByVal value As ContactActivityAttachmentViewModel)
            If ChangePropertyValue(Of ContactActivityAttachmentViewModel)(m_SelectedContactActivityAttachmentViewModel, value, "") Then
                RaisePropertyChanged("SelectedContactActivityAttachmentViewModel")
            End If
        End Set
    End Property

    Private m_FromEmail As String
    Public Property FromEmail() As String
        Get
            Return m_FromEmail
        End Get
        Set(ByVal value As String)
            If ChangePropertyValue(Of String)(m_FromEmail, value, "") Then
                RaisePropertyChanged("FromEmail")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Starts as Normal, so ShowToAddress is True until List mode is chosen.
    ''' </summary>
    Private m_RecipientMode As RecipientModeEnum = RecipientModeEnum.Normal
    Public Enum RecipientModeEnum
        Normal = 0
        List = 1
    End Enum
    Public Property RecipientMode() As RecipientModeEnum
        Get
            Return m_RecipientMode
        End Get
        Set(ByVal value As RecipientModeEnum)
            If ChangePropertyValue(Of RecipientModeEnum)(m_RecipientMode, value, "") Then
                RaisePropertyChanged("RecipientMode")
                ' ShowToAddress is computed from RecipientMode and has no setter, so its change
                ' notice has to be raised here or bindings to it would go stale.
                RaisePropertyChanged("ShowToAddress")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Full candidate list of recipients. Only the entries whose IsSelected is True reach the mail,
    ''' through SelectedMailRecipients.
    ''' </summary>
    Private m_MailRecipients As List(Of CommunicationInfo) = New List(Of CommunicationInfo)
    Public Property MailRecipients() As List(Of CommunicationInfo)
        Get
            Return m_MailRecipients
        End Get
        Set(ByVal value As List(Of CommunicationInfo))
            If ChangePropertyValue(Of List(Of CommunicationInfo))(m_MailRecipients, value, "") Then
                RaisePropertyChanged("MailRecipients")
            End If
        End Set
    End Property

    Public ReadOnly Property SelectedMailRecipients() As List(Of CommunicationInfo)
        Get
            ' Builds a new filtered list on every read. For example, with three recipients where
            ' only the second is selected, it returns a one-item list. Adding to the returned list
            ' leaves m_MailRecipients unchanged.
            Return m_MailRecipients.Where(Function(x As CommunicationInfo) x.IsSelected).ToList()
        End Get
    End Property

    Private m_CcMailRecipients As List(Of CommunicationInfo)
    Public Property CcMailRecipients() As List(Of CommunicationInfo)
        Get
            ' Created lazily, so SendMail gets an empty list rather than Nothing when no Cc was
            ' set, even if Nothing was assigned through the setter.
            If m_CcMailRecipients Is Nothing Then
                m_CcMailRecipients = New List(Of CommunicationInfo)
            End If
            Return m_CcMailRecipients
        End Get
        Set(ByVal value As List(Of CommunicationInfo))
            If ChangePropertyValue(Of List(Of CommunicationInfo))(m_CcMailRecipients, value, "") Then
                RaisePropertyChanged("CcMailRecipients")
            End If
        End Set
    End Property

    Private m_BccMailRecipients As List(Of CommunicationInfo)
    Public Property BccMailRecipients() As List(Of CommunicationInfo)
        Get
            ' Same lazy creation as CcMailRecipients, so an unset Bcc is sent as an empty list.
            If m_BccMailRecipients Is Nothing Then
                m_BccMailRecipients = New List(Of CommunicationInfo)
            End If
            Return m_BccMailRecipients
        End Get
        Set(ByVal value As List(Of CommunicationInfo))
            If ChangePropertyValue(Of List(Of CommunicationInfo))(m_BccMailRecipients, value, "") Then
                RaisePropertyChanged("BccMailRecipients")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Starts as an empty string, whereas HTMLBody and FromEmail start as Nothing and are passed to
    ''' SendMail that way if never set.
    ''' </summary>
    Private m_Subject As String = ""
    Public Property Subject() As String
        Get
            Return m_Subject
        End Get
        Set(ByVal value As String)
            If ChangePropertyValue(Of String)(m_Subject, value, "") Then
                RaisePropertyChanged("Subject")
            End If
        End Set
    End Property

    Public ReadOnly Property SubjectWatermark As String
        Get
            Return "Add Subject"
        End Get
    End Property

    Private m_HTMLBody As String
    Public Property HTMLBody() As String
        Get
            Return m_HTMLBody
        End Get
        Set(ByVal value As String)
            If ChangePropertyValue(Of String)(m_HTMLBody, value, "") Then
                RaisePropertyChanged("HTMLBody")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Set to True by the "ShowCcAndBcc" command; nothing in this class sets it back to False.
    ''' </summary>
    Private m_ShowCcAndBcc As Boolean = False
    Public Property ShowCcAndBcc() As Boolean
        Get
            Return m_ShowCcAndBcc
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_ShowCcAndBcc, value, "") Then
                RaisePropertyChanged("ShowCcAndBcc")
            End If
        End Set
    End Property

    Public ReadOnly Property ShowToAddress() As Boolean
        Get
            ' Normal gives True and List gives False; RecipientMode's setter raises the matching
            ' notification.
            Return (RecipientMode = RecipientModeEnum.Normal)
        End Get
    End Property

    Private m_ReplyEmail As String
    Public Property ReplyEmail() As String
        Get
            Return m_ReplyEmail
        End Get
        Set(ByVal value As String)
            If ChangePropertyValue(Of String)(m_ReplyEmail, value, "") Then
                RaisePropertyChanged("ReplyEmail")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sets the dialog's icon geometry from the base class and creates the attachment model list
    ''' that Attach and SendMail depend on.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        WindowIcon = "M2,12.999989L6,12.999989 6,14.999989 2,14.999989z M0,8.9999886L6,8.9999886 6,10.999989 0,10.999989z M23.793099,7.2373982L20.326,9.4339848 17.016823,7.3685198 11.073675,15 29.839104,15z M2,3.999989L6,3.999989 6,5.999989 2,5.999989z M30,3.3050056L25.490654,6.1619091 30,11.951561z M10,2.9888811L10,13.123397 15.310914,6.3037553z M12.192679,2L20.318,7.0709911 28.323534,2z M8,0L32,0 32,17 8,17z"
        ContactActivityAttachmentModelList = New List(Of ContactActivityAttachmentModel)
    End Sub

    ''' <summary>
    ''' Declared without a type, so it is Object. It is built once on first read and the same
    ''' instance is returned afterwards.
    ''' </summary>
    Private m_GenericCommand
    Public ReadOnly Property GenericCommand()
        Get
            If m_GenericCommand Is Nothing Then
                Dim CommandFactory As ICommandFactory = (Bootstrapper.Resolve(GetType(ICommandFactory)))
                ' The command factory is resolved from Bootstrapper. CanExecute always returns
                ' True here, so every action bound to this command stays enabled.
                m_GenericCommand = CommandFactory.CreateCommandInstance(AddressOf CommandExecute, Function() CommandCanExecute)
            End If
            Return m_GenericCommand
        End Get
    End Property

    ' Indicates whether the action command can be executed.
    Private Function CommandCanExecute() As Boolean
        Return True
    End Function

    ' Executes the action command.
    Private Sub CommandExecute(ByVal Param)
        ' The parameter is converted with CStr and matched exactly. Any other value, including a
        ' differently cased name, falls through the Select and does nothing.
        Select Case CStr(Param)
            Case "ShowCcAndBcc"
                ShowCcAndBcc = True
            Case "Send"
                SendMail()
            Case "Discard"
                ' Closes without sending; any attachments already read stay only in this
                ' instance's lists.
                CloseAction.Invoke()
            Case "Attach"
                ' GetFilesDialog returns file paths as keys, and each value is stored as the
                ' attachment's type. An empty result skips the loop and adds nothing.
                Dim FilesCollection As Dictionary(Of String, String) = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetFilesDialog("", "")
                For Each File As KeyValuePair(Of String, String) In FilesCollection
                    ' The file is read into memory in full at attach time, so later changes to the
                    ' file on disk are not reflected in what is sent.
                    Dim ContactActivityAttachmentModel As ContactActivityAttachmentModel = New ContactActivityAttachmentModel() With _
                           {
                               .AttachmentName = IO.Path.GetFileName(File.Key),
                               .Attachment = IO.File.ReadAllBytes(File.Key),
                               .AttachmentType = File.Value
                           }
                    ContactActivityAttachmentModelList.Add(ContactActivityAttachmentModel)
                    ' The view model is built with Nothing and False and then given the same model
                    ' object just added above, which keeps the display entry and the sent data
                    ' linked.
                    Dim ContactActivityAttachmentViewModel As ContactActivityAttachmentViewModel = New ContactActivityAttachmentViewModel(Nothing, False) With {.ItemModel = ContactActivityAttachmentModel}
                    ContactActivityAttachmentViewModelList.Add(ContactActivityAttachmentViewModel)
                    ' Raised once per attached file, in addition to the change events the
                    ' ObservableCollection raises for itself.
                    RaisePropertyChanged("ContactActivityAttachmentViewModelList")
                Next

        End Select
    End Sub


    ''' <summary>
    ''' Design-time instance for the designer; each read returns a fresh MailViewModel with default
    ''' values.
    ''' </summary>
    Public Shared ReadOnly Property MailViewModel_DesignMode() As MailViewModel
        Get
            Dim MailViewModel As MailViewModel = New MailViewModel()
            Return MailViewModel
        End Get
    End Property

    ''' <summary>
    ''' Async Sub started from CommandExecute, so the caller does not wait. The dialog stays open
    ''' until the awaited reply decides whether to close.
    ''' </summary>
    Private Async Sub SendMail()
        Dim ContactActivityViewModelCollection As ContactActivityViewModelCollection = New ContactActivityViewModelCollection()
        ' Sends as the current user. Only the selected To recipients are passed, along with the Cc
        ' and Bcc lists, the subject, the HTML body and the model attachment list. The
        ' empty-string arguments fill parameters this dialog does not set.
        ContactActivityViewModelCollection.AddContactActivityViewModel(EnsembleViewModel.CurrentUser.UserID,
                                                                       FromEmail,
                                                                       SelectedMailRecipients,
                                                                       CcMailRecipients,
                                                                       BccMailRecipients,
                                                                       Subject, "",
                                                                       HTMLBody, "", "", ContactActivityAttachmentModelList)
        ' Each send builds a new collection holding only this one activity, so a retry after a
        ' failure submits the current field values again.
        Dim ServerReplyContext = Await ContactActivityViewModelCollection.UpdateListAsync()

        ' On failure the dialog stays open with its fields and attachments intact, and the error
        ' from ErrorContext is shown under the title "Send Mail".
        If ServerReplyContext.Success Then
            CloseAction.Invoke()
        Else
            DisplayErrorMessage("Send Mail", ServerReplyContext.ErrorContext, Nothing)
        End If

    End Sub
End Class
#End Region

#Region "Notification Section"
''' <summary>
''' Plain bindable holder for one notification's identifier, description, date, status, type and an
''' attached object. Each setter raises change notification only when ChangePropertyValue reports a
''' change.
''' </summary>
Public Class NotificationViewModel
    Inherits BaseViewModel

    Private m_Notification As System.Guid
    Public Property Notification() As System.Guid
        Get
            Return m_Notification
        End Get
        Set(ByVal value As System.Guid)
            If ChangePropertyValue(Of System.Guid)(m_Notification, value, "") Then
                RaisePropertyChanged("Notification")
            End If
        End Set
    End Property
    Private m_NotificationDsc As String
    Public Property NotificationDsc() As String
        Get
            Return m_NotificationDsc
        End Get
        Set(ByVal value As String)
            If ChangePropertyValue(Of String)(m_NotificationDsc, value, "") Then
                RaisePropertyChanged("NotificationDsc")
            End If
        End Set
    End Property
    Private m_NotificationDate As System.DateTime
    Public Property NotificationDate() As System.DateTime
        Get
            Return m_NotificationDate
        End Get
        Set(ByVal value As System.DateTime)
            If ChangePropertyValue(Of System.DateTime)(m_NotificationDate, value, "") Then
                RaisePropertyChanged("NotificationDate")
            End If
        End Set
    End Property
    Private m_NotificationStatus As Char
    Public Property NotificationStatus() As Char
        Get
            Return m_NotificationStatus
        End Get
        Set(ByVal value As Char)
            If ChangePropertyValue(Of Char)(m_NotificationStatus, value, "") Then
                RaisePropertyChanged("NotificationStatus")
            End If
        End Set
    End Property
    Private m_NotificationType As TortenixCoreEnums.NotificationTypeEnum
    Public Property NotificationType() As TortenixCoreEnums.NotificationTypeEnum
        Get
            Return m_NotificationType
        End Get
        Set(ByVal value As TortenixCoreEnums.NotificationTypeEnum)
            If ChangePropertyValue(Of TortenixCoreEnums.NotificationTypeEnum)(m_NotificationType, value, "") Then
                RaisePropertyChanged("NotificationType")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Untyped payload, so any object can be stored; consumers must cast it themselves.
    ''' </summary>
    Private m_DataObject As Object
    Public Property DataObject() As Object
        Get
            Return m_DataObject
        End Get
        Set(ByVal value As Object)
            If ChangePropertyValue(Of Object)(m_DataObject, value, "") Then
                RaisePropertyChanged("DataObject")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text form of the Notification Guid, recomputed on each read. No change notice is raised for
    ''' it when Notification changes.
    ''' </summary>
    Public ReadOnly Property NotificationID() As String
        Get
            Return Notification.ToString()
        End Get
    End Property

    Public ReadOnly Property ReadNotifications_ToolTip() As String
        Get
            ' Looks up the tooltip text under the key "ReadNotifications_ToolTip" and supplies
            ' English text as the second argument.
            Return Language.GetLanguageString("ReadNotifications_ToolTip", "Mark the notification as read")
        End Get
    End Property



End Class
#End Region
