' Extends the user record-card view model with licence-allocation checks, area-filter upkeep, an
' invite command and a link-status check. PropertyModified reacts to LicenceAllocated and Area
' before passing every change to the base class. ProcessCommandAsync lets the base class handle a
' command first, and only then handles "UserInvite", which validates email addresses before
' calling SendUserInviteEmailAsync. That method saves a seven-day web link through WebLinkProxy,
' then adds an invitation activity that carries the link's URL. CheckZendevioStatusAsync sets
' ShowInvite and ZendevioStatus from the root contact and from a lookup of other contacts that
' share its email.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class UserViewModel
  Inherits RecordCardBaseViewModel(Of UserModel)
  Implements IContactTypeViewModel
  Implements IActivityClientViewModel

  ''' <summary>
  ''' Declared Async Sub, so callers cannot await it, and the base call at the end runs only after
  ''' any awaited licence lookup has finished.
  ''' </summary>
  Public Overrides Async Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)

    Select Case PropertyName
      Case "LicenceAllocated"
        ' Only turning a licence on is checked; clearing it needs no lookup.
        If LicenceAllocated Then
          Using UserProxy As New UserProxy()
            ' Fetches every user that currently holds a licence, excluding the one fixed UserID
            ' written into the filter text.
            Dim UserLookupResponse As ServerLKModelListReplyContext(Of LKUserModel) = Await UserProxy.UserLookupAsync("LicenceAllocated=1 and UserID<>'ffffffff-ffff-ffff-ffff-ffffffffffff'")

            If Not UserLookupResponse.Success Then
              DisplayErrorMessage("Update User Licence", UserLookupResponse.ErrorContext)
              ' A failed lookup reverts the allocation, so no licence is granted without a
              ' successful check.
              LicenceAllocated = False

            ElseIf Not UserLookupResponse.ModelList.Where(Function(x) x.UserID = UserID).Any AndAlso UserLookupResponse.ModelList.Where(Function(x) x.UserID <> UserID).Count >= XperiosViewModel.CurrentCustomerModel.CurrentUserLicences Then
              ' Refusal needs two things: this user is absent from the licensed list, and the
              ' other licensed users already fill CurrentUserLicences. With 5 licences, 5 other
              ' licensed users means refusal and a reset; 4 lets it stand. A user already in the
              ' list always passes.
              DisplayErrorMessage("Update User Licence", "All Xperios licences are allocated.  Please deallocate a licence from another user or purchase additional licences")
              LicenceAllocated = False
            End If

          End Using

        End If

      Case "Area"

        ' With no area there is nothing to filter on, so the filter flag is cleared.
        If Not Area.HasValue Then
          ApplyAreaFilter = False
        End If

        ' Raised on every Area change so the view re-evaluates whether the filter option is shown.
        RaisePropertyChanged("ApplyAreaFilter_Visible")

    End Select

    ' Every property reaches the base class, whether or not it was handled above, and SetModified
    ' is passed on unchanged.
    MyBase.PropertyModified(PropertyName, OldValue, SetModified)

  End Sub

  Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

    ' The base class gets first refusal; only commands it leaves unprocessed are examined here.
    Dim CommandReply As CommandReplyContext = Await MyBase.ProcessCommandAsync(Param)

    If Not CommandReply.CommandProcessed Then
      Select Case CStr(Param)
        Case "UserInvite"

          ' The current user's own work email is checked first because it becomes the sender
          ' address of the invitation.
          If DirectCast(XperiosViewModel.CurrentUserModel, ContactBaseModel).ContactModel.WorkEmail = "" Then
            DisplayErrorMessage(XperiosLanguage.GetLanguageString("SendUserInvite_Label", "SendAsync User Invite"), XperiosLanguage.GetLanguageString("AddEmailAddressError_Label", "Before sending an Email invitation you must first add you own email address to your user record"))

          ElseIf ContactViewModel.WorkEmail = "" AndAlso ContactViewModel.Email = "" Then
            ' The recipient needs either a work or a private email; SendUserInviteEmailAsync
            ' prefers the work one.
            DisplayErrorMessage(XperiosLanguage.GetLanguageString("SendUserInvite_Label", "SendAsync User Invite"), XperiosLanguage.GetLanguageString("AddWorkEmailAddressError_Label", "Before sending an Email invitation you must first add either a Private or Work Email to the Users Record"))

          Else
            Await SendUserInviteEmailAsync()
          End If

          ' Reported as processed even when validation failed, because an error message has
          ' already been shown.
          Return New CommandReplyContext(True)

        Case Else
          Return CommandReply
      End Select

    Else
      Return CommandReply

    End If

  End Function

  Public Async Function SendUserInviteEmailAsync() As Task

    Dim SenderEmail As String = DirectCast(XperiosViewModel.CurrentUserModel, ContactBaseModel).ContactModel.WorkEmail
    Dim SenderName As String = DirectCast(XperiosViewModel.CurrentUserModel, ContactBaseModel).ContactModel.WorkEmail
    Dim RecipientEmail As String = ContactViewModel.WorkEmail
    ' Falls back to the private email when no work email is set.
    If RecipientEmail = "" Then RecipientEmail = ContactViewModel.Email
    Dim EmailSubject As String = $"Invitation to join the Tortenix Xperios User Team"

    Using WebLinkProxy As New WebLinkProxy()

      ' A fresh GUID identifies the link. The link is keyed to this user's ID, carries the
      ' inviting user's first name, and expires seven days from now in local time.
      Dim LinkWebLink As New WebLinkModel With {.WebLink = Guid.NewGuid(),
                                                .WebLinkType = CommunicationInfoModel.CommunicationLinkTypeEnum.UserInvite,
                                                .WebLinkKey = ID,
                                                .WebLinkInfo = DirectCast(XperiosViewModel.CurrentUserModel, ContactBaseModel).ContactModel.FirstName,
                                                .ExpiresDateTime = Date.Now.AddDays(7)}

      ' The email is built only after the link is saved successfully, so no message carries an
      ' unsaved link.
      Dim WebLinkReply As ServerReplyContext = Await WebLinkProxy.UpdateWebLinkModelAsync(LinkWebLink)

      If Not WebLinkReply.Success Then
        DisplayErrorMessage($"SendAsync Invitation", $"An email inviting {DisplayName} to be a user failed due to error - {WebLinkReply.ErrorContext.Message}")

      Else
        ' Shape: the portal address for the live-or-test setting and the customer prefix, then
        ' /Admin/Weblink/{CustomerID}?weblink={link GUID}.
        Dim UserInviteLink As String = $"{WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest, XperiosViewModel.CurrentCustomerModel.CustomerPrefix)}/Admin/Weblink/{XperiosViewModel.CurrentCustomerModel.CustomerID.ToString}?weblink={LinkWebLink.WebLink.ToString}"

        ' Pipe-separated values in this fixed order: recipient first name, sender first name,
        ' business name, invite link, phone number and email address. They reach the invitation
        ' template as one string.
        Dim MessageSubstitutionString As String = $"{ContactViewModel.FirstName}|{DirectCast(XperiosViewModel.CurrentUserModel, ContactBaseModel).ContactModel.FirstName}|{XperiosViewModel.CurrentConfiguration.BusinessName}|{UserInviteLink}|{XperiosViewModel.CurrentConfiguration.TelNo}|{XperiosViewModel.CurrentConfiguration.EmailAddress}"

        Dim SendReply As ServerReplyContext = Await ContactActivityViewModelCollection.AddContactActivityViewModelAsync(XperiosViewModel.CurrentUserModel.UserID,
                                                                                                                      SenderEmail,
                                                                                                                      RecipientEmail,
                                                                                                                      EmailSubject,
                                                                                                                      MessageContentTemplateModel.MessageContentTypeEnum.Invitation,
                                                                                                                      ID,
                                                                                                                      Nothing,
                                                                                                                      Nothing,
                                                                                                                      MessageSubstitutionString,
                                                                                                                      CommunicationInfoModel.CommunicationLinkTypeEnum.UserInvite,
                                                                                                                      ID)

        If Not SendReply.Success Then
          DisplayErrorMessage($"SendAsync Invitation", SendReply.ErrorContext)
        Else
          ' Marks the root record modified so the newly added activity counts as an unsaved
          ' change.
          RootViewModel.Modified = True
          ZendevioStatus = XperiosLanguage.GetLanguageString("InvitationSent", "An invitation is ready to send to this user")
        End If

      End If

    End Using

  End Function

  Public Async Function CheckZendevioStatusAsync() As Task

    ' Reads the root view model as a ContactViewModel; this local name shadows the
    ' ContactViewModel member used elsewhere in the class.
    Dim ContactViewModel As ContactViewModel = RootViewModel

    ' A stored external contact ID means the person is already linked, so no invite is offered and
    ' no lookup is made.
    If ContactViewModel.ZendevioContactID.HasValue Then
      ZendevioStatus = XperiosLanguage.GetLanguageString("UserLinkedToZendevio", "This Contact has a linked Zendevio Account and can act as an Xperios User")
      ShowInvite = False

    Else
      ShowInvite = True
      ZendevioStatus = XperiosLanguage.GetLanguageString("UserNotLinkedToZendevio", "This person has not yet accepted a Zendevio invitation and cannot yet act as a User.  Click on the Invite button to SendAsync/Resend an Invite")

      Using ContactProxy As New ContactProxy

        ' Finds other contacts whose non-empty private or work email matches this contact's email.
        ' Single quotes are doubled to keep the filter text well formed, and the contact itself is
        ' excluded by ContactID.
        Dim ContactReply As ServerLKModelListReplyContext(Of LKContactModel) = Await ContactProxy.ContactLookupAsync($"((Email <>'' and Email='{ContactViewModel.Email?.Replace("'", "''")}') or (WorkEmail <> '' and WorkEmail='{ContactViewModel.WorkEmail?.Replace("'", "''")}')) and ContactID<>'{ContactViewModel.ContactID.ToString}'")

        If Not ContactReply.Success Then
          DisplayErrorMessage(XperiosLanguage.GetLanguageString("ErrorMessage", "Read Contacts with Same Email as this user"), ContactReply.ErrorContext)

        ElseIf ContactReply.ModelList.Count > 0 Then
          ' A duplicate email blocks the invite. The message names only the first match, filling
          ' {0}, {1} and {2} with its first name, last name and first address line.
          ShowInvite = False
          ZendevioStatus = String.Format(XperiosLanguage.GetLanguageString("ZendevioNotAssociated", "A Zendevio Account has not been associated with this user and so they can't yet log into the system as a User.") & vbCrLf & vbCrLf & XperiosLanguage.GetLanguageString("DeassociateAccount", "Another contact record exists with the same email and you will need to deassociated the Zendevio Account from the other contact record or merge the records before you can invite this user") & vbCrLf & vbCrLf & XperiosLanguage.GetLanguageString("OtherContact", "The other contact is {0} {1}, {2}"), ContactReply.ModelList(0).FirstName, ContactReply.ModelList(0).LastName, ContactReply.ModelList(0).AddressLine1)
        End If

      End Using

    End If

  End Function

End Class
