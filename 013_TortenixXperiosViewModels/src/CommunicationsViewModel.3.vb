' Handles the toolbar, merge-field values, the contact lookup toggle and recipient remove buttons
' for the communications dialog. DefineMenuToolBar registers items whose visibility and tooltip
' lambdas call back into ShowToolBarTool. Visibility is therefore re-read from current state
' (CommunicationMode, LKContactsVisible, recipients, text fields) on each toolbar refresh, not
' fixed when the toolbar is built. SelectContactView changes part of that state and then asks
' ToolbarCoordinator to refresh, so the buttons follow. GetSub resolves a named property against a
' recipient and contact, falling back to the name itself.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ViewModels.ToolbarCoordinator
Imports VelneNor.SDKCore
Imports System.Collections.Immutable
Imports System.Diagnostics.Eventing.Reader
Imports VelneNor.SDKCore.SDKCoreConstants

Partial Public Class CommunicationsViewModel
    Inherits DialogViewModel
    Implements ICommunicationsViewModel

    ''' <summary>
    ''' Holds one message content template: its id, content type, description, HTML body and a
    ''' SubsTags string.
    ''' </summary>
    Public Class HTMLTemplate
        Public Property TemplateID As Guid
        Public Property TemplateType As MessageContentTemplateModel.MessageContentTypeEnum
        Public Property TemplateDsc As String
        Public Property HTML As String
        Public Property SubsTags As String
    End Class

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)

        ' The base call's return value is discarded; the items below are appended to ToolBarItems
        ' after whatever it already holds.
        MyBase.DefineMenuToolBar()

        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep1", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
        ' The lambdas are closures evaluated at refresh time, not here. Each key passed to them
        ' must match a Case in ShowToolBarTool, or visibility stays whatever the base returns.
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Attach", .ToolBarToolTip = XperiosLanguage.GetLanguageString("Attach", "Attach"), .ButtonPath = "Attach", .ToolBarItemVisibleAction = Function() ShowToolBarTool("Attach"), .ToolBarItemToolTipAction = Function() SetToolBarToolTip("Attach")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "DeleteAttachment", .ToolBarToolTip = XperiosLanguage.GetLanguageString("DeleteAttachment", "Delete Attachment"), .ButtonPath = "DeleteRecord", .ToolBarItemVisibleAction = Function() ShowToolBarTool("DeleteAttachment"), .ToolBarItemToolTipAction = Function() SetToolBarToolTip("DeleteAttachment")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ShowCcAndBcc", .ToolBarToolTip = XperiosLanguage.GetLanguageString("BCCMail", "Show/Hide Cc and Bcc"), .ButtonPath = "ShowCcAndBcc", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ShowCcAndBcc"), .ToolBarItemToolTipAction = Function() SetToolBarToolTip("ShowCcAndBcc")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ShowSender", .ToolBarToolTip = XperiosLanguage.GetLanguageString("ShowHideSender", "Show/Hide Sender"), .ButtonPath = "ShowSender", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ShowSender"), .ToolBarItemToolTipAction = Function() SetToolBarToolTip("ShowSender")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ViewTemplates", .ToolBarToolTip = XperiosLanguage.GetLanguageString("ViewTemplates", "View Templates"), .ButtonPath = "EmailTemplate", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ViewTemplates"), .ToolBarItemToolTipAction = Function() SetToolBarToolTip("ViewTemplates")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ApplyTemplate", .ToolBarToolTip = XperiosLanguage.GetLanguageString("ApplyTemplate", "Apply Template"), .ButtonPath = "EmailApplyTemplate", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ApplyTemplate"), .ToolBarItemToolTipAction = Function() SetToolBarToolTip("ApplyTemplate")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "OpenAI", .ToolBarToolTip = XperiosLanguage.GetLanguageString("OpenAI", "OpenAI"), .ButtonPath = "OpenAI", .ToolBarItemVisibleAction = Function() ShowToolBarTool("OpenAI"), .ToolBarItemToolTipAction = Function() SetToolBarToolTip("OpenAI")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep2", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
        ' SendMail, SendSecureMessage and SendText share the "Send" button. When the base leaves
        ' them undecided, each requires a different CommunicationMode, so at most one of them
        ' shows.
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "SendMail", .ButtonPath = "Send", .ToolBarToolTip = XperiosLanguage.GetLanguageString("SendMail", "Send Mail"), .ToolBarItemVisibleAction = Function() ShowToolBarTool("SendMail"), .ToolBarItemToolTipAction = Function() SetToolBarToolTip("SendMail")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "SendSecureMessage", .ButtonPath = "Send", .ToolBarToolTip = XperiosLanguage.GetLanguageString("SendSecureMessage", "Send Secure Message"), .ToolBarItemVisibleAction = Function() ShowToolBarTool("SendSecureMessage"), .ToolBarItemToolTipAction = Function() SetToolBarToolTip("SendSecureMessage")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "SendText", .ToolBarToolTip = XperiosLanguage.GetLanguageString("SendText", "Send SMS"), .ButtonPath = "Send", .ToolBarItemVisibleAction = Function() ShowToolBarTool("SendText"), .ToolBarItemToolTipAction = Function() SetToolBarToolTip("SendText")})
        ' No tooltip action is set here, so PurchaseSMS keeps only the static tooltip text.
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "PurchaseSMS", .ToolBarToolTip = XperiosLanguage.GetLanguageString("PurchaseSMS", "Purchase SMS"), .ButtonPath = "PurchaseSMS", .ToolBarItemVisibleAction = Function() ShowToolBarTool("PurchaseSMS")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Back", .ToolBarToolTip = XperiosLanguage.GetLanguageString("Back", "Back"), .ButtonPath = "BackScreen", .ToolBarItemVisibleAction = Function() ShowToolBarTool("Back"), .ToolBarItemToolTipAction = Function() SetToolBarToolTip("Back")})

        Return ToolBarItems

    End Function

    ''' <summary>
    ''' Starts from the base answer. SaveRecord and ExitWindow always replace it, while every other
    ''' key is decided here only when the base returned Nothing. An unknown key the base has no
    ''' answer for returns Nothing.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

        Dim ShowTool As Boolean? = MyBase.ShowToolBarTool(ToolBarItemKey)

        ' These two cases run before the HasValue check, so they override any base decision.
        Select Case ToolBarItemKey
            Case "SaveRecord"
                Select Case CommunicationMode
                    Case CommunicationModeEnum.JournalEntry
                        ShowTool = True
                    Case Else
                        ShowTool = False
                End Select
            Case "ExitWindow"
                ShowTool = SendSMSVisible
        End Select

        ' From here a non-Nothing base value takes precedence over the rules below.
        If Not ShowTool.HasValue Then

            Select Case ToolBarItemKey
                Case "Back"
                    ' Back appears while either the contact lookup or the SMS purchase view is
                    ' visible.
                    ShowTool = LKContactsVisible Or SMSPurchaseVisible
                Case "ShowCcAndBcc"
                    ShowTool = CommunicationMode = CommunicationModeEnum.Email AndAlso Not LKContactsVisible
                Case "SendMail"
                    ' Example: Email mode, two selected recipients, lookup hidden gives True. With
                    ' zero recipients or the lookup open it gives False.
                    ShowTool = CommunicationMode = CommunicationModeEnum.Email AndAlso SelectedMailRecipients.Count > 0 AndAlso Not LKContactsVisible
                Case "Attach"
                    ShowTool = (CommunicationMode = CommunicationModeEnum.Email OrElse CommunicationMode = CommunicationModeEnum.JournalEntry) AndAlso Not LKContactsVisible
                Case "DeleteAttachment"
                    ' Unlike Attach, this rule does not check LKContactsVisible; it depends only
                    ' on the mode and on an attachment being selected.
                    ShowTool = (CommunicationMode = CommunicationModeEnum.Email OrElse CommunicationMode = CommunicationModeEnum.JournalEntry) AndAlso SelectedContactActivityAttachmentViewModel IsNot Nothing
                Case "ShowSender"
                    ShowTool = CommunicationMode = CommunicationModeEnum.Email AndAlso Not LKContactsVisible
                Case "ShowBody"
                    ' ShowBody applies only in list recipient mode, for Email or SMS.
                    ShowTool = (CommunicationMode = CommunicationModeEnum.Email OrElse CommunicationMode = CommunicationModeEnum.SMS) AndAlso RecipientMode = RecipientModeEnum.List
                Case "ViewTemplates"
                    ShowTool = CommunicationMode = CommunicationModeEnum.Email AndAlso Not LKContactsVisible
                Case "ApplyTemplate"
                    ShowTool = CommunicationMode = CommunicationModeEnum.Email AndAlso TemplatesVisible
                Case "OpenAI"
                    ' OpenAI is hidden whenever the base leaves it undecided.
                    ShowTool = False
                Case "SendSecureMessage"
                    ' In VB, comparing Nothing with "" is True, so a null Subject or SecureMessage
                    ' counts as empty and hides the button.
                    ShowTool = CommunicationMode = CommunicationModeEnum.SecureMessage AndAlso Subject <> "" AndAlso SecureMessage <> ""
                Case "SendText"
                    ShowTool = CommunicationMode = CommunicationModeEnum.SMS AndAlso SMSText <> "" AndAlso SendSMSVisible
                Case "PurchaseSMS"
                    ' PurchaseSMS hides once the purchase view itself is visible.
                    ShowTool = CommunicationMode = CommunicationModeEnum.SMS AndAlso Not SMSPurchaseVisible
            End Select

        End If

        Return ShowTool

    End Function

    ''' <summary>
    ''' Maps a merge property name to a value. Email and Mobile 1 come from the recipient, Business
    ''' Name and Current Academic Year from configuration, and the rest from ContactModel. Example:
    ''' "First Name" with an empty FirstName returns "First Name"; an unlisted name such as
    ''' "Nickname" returns "Nickname" unchanged.
    ''' </summary>
    Private Function GetSub(PropertyName As String, Recipient As CommunicationInfoModel, ContactModel As ContactModel) As String

        Dim SubText As String = ""

        ' A name that is in StandardPropertiesList but has no Case below leaves SubText empty and
        ' falls back to the name.
        If StandardPropertiesList.IndexOf(PropertyName) <> -1 Then

            Select Case PropertyName
                Case "Title"
                    SubText = ContactModel.Title
                Case "First Name"
                    SubText = ContactModel.FirstName
                Case "Last Name"
                    SubText = ContactModel.LastName
                Case "Landline 1"
                    SubText = ContactModel.LandLine1
                Case "Address Line 1"
                    SubText = ContactModel.AddressLine1
                Case "PostCode"
                    SubText = ContactModel.PostCode
                Case "Email"
                    SubText = Recipient.Email
                Case "Mobile 1"
                    SubText = Recipient.Mobile
                Case "Business Name"
                    SubText = CurrentConfiguration.BusinessName
                Case "Current Academic Year"
                    SubText = CurrentAcademicYearNo.ToString

            End Select
        End If

        ' Nothing = "" is True in VB, so a null field value also falls back to the property name.
        If SubText = "" Then
            SubText = PropertyName
        End If

        Return SubText

    End Function

    ''' <summary>
    ''' Toggles the contact lookup. If it is visible with the same list type, it closes and the type
    ''' resets to None. If it is visible with another type, it switches type. If it is hidden, it
    ''' opens with the given type. Example: calling twice with the same type opens and then closes
    ''' it.
    ''' </summary>
    Private Sub SelectContactView(RecipientListType As RecipientListTypeEnum)

        If LKContactsVisible = True Then

            If Me.RecipientListType = RecipientListType Then
                LKContactsVisible = False
                Me.RecipientListType = RecipientListTypeEnum.None
            Else
                Me.RecipientListType = RecipientListType
            End If
        Else
            Me.RecipientListType = RecipientListType
            LKContactsVisible = True
        End If

        ' Refresh is needed because Back, SendMail, Attach and other rules read LKContactsVisible.
        ' The header notification lets bindings re-read SearchContacts_Header after the list type
        ' changes.
        ToolbarCoordinator.RefreshToolbarOnce()
        RaisePropertyChanged("SearchContacts_Header")


    End Sub

    ''' <summary>
    ''' Leaves only the current recipient's remove button visible. Positions are compared through
    ''' IndexOf, which returns the first match. An item equal to the current recipient therefore
    ''' shares its position and keeps its previous flag.
    ''' </summary>
    Private Sub SetRemoveButtonVisibility()

        ' With no current recipient nothing changes and existing flags stay as they were.
        If Not CurrentRecipient Is Nothing Then

            ' If CurrentRecipient is not in Recipients this is -1. Every listed recipient is then
            ' hidden, while CurrentRecipient is still set visible.
            Dim RecipientPosition As Integer = Recipients.IndexOf(CurrentRecipient)

            CurrentRecipient.RemoveButtonVisible = True
            For Each recipient In Recipients

                If Not Recipients.IndexOf(recipient) = RecipientPosition Then
                    recipient.RemoveButtonVisible = False
                End If
            Next

        End If

    End Sub

End Class
