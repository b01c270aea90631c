' Sends live-access invitation emails in a batch, to either teachers or parents as chosen by
' optUpdateType. StartProcess makes sure SMTP settings are loaded, fetches the contact list and
' hands it to the asynchronous processor for that group. SendLiveAccessEmails goes through the
' contacts one at a time. For each, it finds or creates an account by email, ensures the customer
' association, sends the email and saves the contact, updating the progress display as it goes.
' The counts it returns reach DisplayResults, while a failed step ends the batch and shows that
' step's error message.
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinToolTip
Imports Tortenix.Core
Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models
Imports Tortenix.DataProxy
Imports Zendevio.DataProxy
Imports Zendevio.Models

Public Class frmEnableBatchLiveAccess

    Protected Overrides Sub SetFunctionKey()
        MyBase.m_FunctionKey = "EnableBatchLiveAccess"
    End Sub


    Public Overrides Function StartProcess() As Boolean

        ' SMTP settings are reloaded only when none are cached or the cached server name is empty,
        ' so later runs reuse the loaded settings.
        If Common.curSMTPSettings Is Nothing OrElse Common.curSMTPSettings.SMTPServer = "" Then

            Common.curSMTPSettings = New SMTPSettings()

            ' Get SMTP Settings. Local and services
            If Common.curSMTPSettings.GetSettings() = False Then
                CoreV4.CoreFunctions.ShowMessage("Please define you SMTP Email Configuration before using this feature", "Enable live access")
                Return False
            End If

        End If


        ' The circle and progress display stay up until DisplayResults or an empty-list branch
        ' stops them.
        StartCircle()

        Dim Results As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)()

        ' "T" selects teachers. Any other value falls through to parents.
        If optUpdateType.Value = "T" Then

            ProgressStart("Loading List of Teachers", True)

            Dim uncontacted As List(Of tblContact) = New List(Of tblContact)()
            Using C As Contact = New Contact(Common.ConnectionKey)
                uncontacted = C.SelectTeachersForBatchLiveAccess()
            End Using

            ' An empty list is reported here and never reaches the email loop.
            If uncontacted.Count < 1 Then
                StopCircle()
                ProgressComplete("Process Complete")
                CoreV4.CoreFunctions.ShowMessage("Process Complete." + Environment.NewLine + Environment.NewLine + "There were no relevant, unregistered Teachers found.", "Status")
                Return True
            End If

            ' ProcessTeacherContacts is an Async Sub, so this call returns at its first Await. The
            ' True below is returned while emails are still being sent, and the outcome is shown
            ' later by the async method itself.
            ProcessTeacherContacts(uncontacted)

        Else

            ProgressStart("Loading List of Parents", True)

            Dim uncontacted As List(Of tblContact) = New List(Of tblContact)()
            Using C As Contact = New Contact(Common.ConnectionKey)
                uncontacted = C.SelectDebtorsForBatchLiveAccess()
            End Using

            If uncontacted.Count < 1 Then
                StopCircle()
                ProgressComplete("Process Complete")
                CoreV4.CoreFunctions.ShowMessage("Process Complete." + Environment.NewLine + Environment.NewLine + "There were no relevant, unregistered Parents found.", "Status")
                Return True
            End If

            ' Same flow as the teacher branch, but with the parent product ID and activity type.
            ProcessParentContacts(uncontacted)

        End If


        Return True

    End Function

    ''' <summary>
    ''' Picks one of three messages. Zero processed means no contacts were found. Equal counts give,
    ''' for 5 of 5, "5/5 live access emails were sent successfully." Unequal counts add advice to
    ''' rerun the process.
    ''' </summary>
    Private Sub DisplayResults(ByVal Results As Dictionary(Of String, Integer))
        StopCircle()
        ProgressComplete("Process Complete")

        If Results("AmountProcessed") <> 0 OrElse Results("AmountProcessed") > -1 Then
            If Results("AmountSuccessfullyProcessed") <> 0 OrElse Results("AmountSuccessfullyProcessed") > -1 Then
                If Results("AmountProcessed") = 0 Then
                    CoreV4.CoreFunctions.ShowMessage("Process Complete." + Environment.NewLine + Environment.NewLine + "There were no relevant, unregistered Contacts found.", "Status")
                ElseIf Results("AmountProcessed") = Results("AmountSuccessfullyProcessed") Then
                    CoreV4.CoreFunctions.ShowMessage("Process Complete." + Environment.NewLine + Environment.NewLine + Results("AmountSuccessfullyProcessed").ToString() + "/" + Results("AmountProcessed").ToString() + " live access emails were sent successfully.", "Status")
                Else
                    CoreV4.CoreFunctions.ShowMessage("Process Complete." + Environment.NewLine + Environment.NewLine + Results("AmountSuccessfullyProcessed").ToString() + "/" + Results("AmountProcessed").ToString() + " live access emails were sent successfully." + Environment.NewLine + Environment.NewLine + "Please feel free to run this process again in order to attempt to resend the failed emails. Live access invitation emails will not be resent to any users who have successfully received a live access invitation email within the last three days.", "Status")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' VB's "/" divides as floating point, so 3 of 8 gives 37.5, which CInt rounds to 38. The
    ''' status line reads "Sending Live Access Email 3/8 Please Wait...". A zero total sets the bar
    ''' to 0 instead of dividing by zero.
    ''' </summary>
    Private Sub UpdateProgress(ByVal StatusText As String, ByVal NumberRaised As Integer, ByVal TotalToRaise As Integer)
        Me.StatusText = String.Format("{0} {1}/{2} Please Wait...", StatusText, NumberRaised, TotalToRaise)
        If TotalToRaise > 0 Then
            ProgressValue = CInt(NumberRaised / TotalToRaise * 100.0)
        Else
            ProgressValue = 0
        End If
    End Sub

    ''' <summary>
    ''' Runs the batch as the school product with the LiveAccess activity, then shows either the
    ''' error message or the result counts.
    ''' </summary>
    Private Async Sub ProcessParentContacts(ByVal ContactList As List(Of tblContact))

        Dim Reply As ServerObjectReplyContext(Of Dictionary(Of String, Integer)) = Await SendLiveAccessEmails(ContactList, TortenixProductID.TortenixSchool, ContactActivityTypeEnum.LiveAccess)

        If Not Reply.Success Then
            CoreV4.CoreFunctions.ShowMessage(Reply.ErrorContext.Message, "Process Contacts")
        Else
            DisplayResults(Reply.ReplyObject)
        End If
    End Sub

    ''' <summary>
    ''' Same as ProcessParentContacts, but uses the employee product and LiveAccessEmployee activity
    ''' for teachers.
    ''' </summary>
    Private Async Sub ProcessTeacherContacts(ByVal ContactList As List(Of tblContact))

        Dim Reply As ServerObjectReplyContext(Of Dictionary(Of String, Integer)) = Await SendLiveAccessEmails(ContactList, TortenixProductID.TortenixEmployee, ContactActivityTypeEnum.LiveAccessEmployee)

        If Not Reply.Success Then
            CoreV4.CoreFunctions.ShowMessage(Reply.ErrorContext.Message, "Process Contacts")
        Else
            DisplayResults(Reply.ReplyObject)
        End If
    End Sub

    ''' <summary>
    ''' Contacts are handled strictly in order, each awaited before the next. Any failed step
    ''' returns at once with the error set and no count dictionary, and contacts already finished
    ''' stay emailed and saved.
    ''' </summary>
    Private Async Function SendLiveAccessEmails(ByVal ContactList As List(Of tblContact), ByVal ProductType As TortenixProductID, ByVal ContactActivityType As ContactActivityTypeEnum) As Task(Of ServerObjectReplyContext(Of Dictionary(Of String, Integer)))

        Dim Reply As New ServerObjectReplyContext(Of Dictionary(Of String, Integer))()
        Dim Mail As New Mail()
        Dim AmountProcessed As Integer = 0
        Dim AmountSuccessfullyProcessed As Integer = 0

        Dim ZendevioADProxy As New ZendevioADProxy()

        For Each Contact In ContactList

            ' The count rises before the contact is worked on, so the progress shows the contact
            ' in progress, not the ones finished.
            AmountProcessed = AmountProcessed + 1
            UpdateProgress("Sending Live Access Email", AmountProcessed, ContactList.Count)

            ' Create Zendevio Contact
            Dim ZendevioContact As ZendevioContactModel = Nothing

            ' Stays empty for existing accounts, so the email is sent with no password.
            Dim ZendevioContactNewPassword As String = ""

            ' Tells SendLiveAccessMail whether the account was created in this run.
            Dim IsNewZendevioContact As Boolean = False

            ' The account lookup uses the contact's email as the sign-in name.
            Dim ZendevioContactReply As ServerModelListReplyContext(Of ZendevioContactModel) = Await ZendevioADProxy.GetUserBySignInAsync(Contact.Email, ZendevioEnums.ZendevioContactReadEnum.ProfileForAdminFunction)

            ' A failed lookup stops the whole batch, not just this contact.
            If Not ZendevioContactReply.Success Then

                Reply.SetError(ZendevioContactReply.ErrorContext, "")
                Return Reply

            ElseIf ZendevioContactReply.ModelList.Count > 0 Then

                ' Has Zendevio Contact
                Contact.ZendevioContactID = ZendevioContactReply.ModelList(0).ZendevioID
                ' When several accounts match, only the first is used.
                ZendevioContact = ZendevioContactReply.ModelList(0)

            Else

                ' Generate password
                ZendevioContactNewPassword = CoreV4.CoreFunctions.GeneratePassword(8)

                ' Create User
                Dim NewUser As New ZendevioContactModel()
                ' The display name is the email, not the person's name.
                NewUser.DisplayName = Contact.Email
                NewUser.GivenName = Contact.FirstName
                NewUser.Surname = Contact.LastName
                NewUser.Landline = Contact.LandLine1
                NewUser.Mobile = Contact.Mobile1
                NewUser.StreetAddress = Contact.AddressLine1
                NewUser.Addressline2 = Contact.AddressLine2
                NewUser.City = Contact.Town
                NewUser.State = Contact.County
                NewUser.PostalCode = Contact.PostCode
                NewUser.Password = ZendevioContactNewPassword

                ZendevioContact = NewUser

                ' Sign in names
                ZendevioContact.SignInNamesList = New List(Of SignInNames)()
                ' Registers the email as an emailAddress sign-in name, which lets the lookup above
                ' find this account on a later run.
                ZendevioContact.SignInNamesList.Add(New SignInNames() With {.Type = "emailAddress", .Value = Contact.Email})

                Dim ZendevioContactNewReply As ServerModelReplyContext(Of ZendevioContactModel) = Await ZendevioADProxy.CreateUserAsync(ZendevioContact, "www.learning-portal.example")

                If ZendevioContactNewReply.Success Then
                    ' The new account's ID is copied onto the contact and saved to it after the
                    ' email is sent.
                    Contact.ZendevioContactID = ZendevioContactNewReply.Model.ZendevioID
                Else
                    Reply.SetError(ZendevioContactNewReply.ErrorContext, "")
                    Return Reply
                End If

                ' Set only after creation succeeds, so a failed create never marks the contact as
                ' new.
                IsNewZendevioContact = True
            End If


            ' Ensure contact has an association with customer
            Dim CustomerProxy As New CustomerProxy()
            ' ZendevioContactID has been set by both branches above, so Value is safe to read
            ' here.
            Dim Reply2 As Tortenix.Xperios.Core.ServerReplyContext = Await CustomerProxy.EnsureAssociationExistAsync(Contact.ZendevioContactID.Value, Common.CurrentCustomer.ConnectionKey)
            ' Without the association the email is not sent, and the batch stops.
            If Not Reply2.Success Then
                Reply.SetError(Reply2.ErrorContext, "")
                Return Reply
            End If

            ' Let user know that the zendevio account has been created
            Dim ErrorMessage As String = Mail.SendLiveAccessMail(
                            Common.curSMTPSettings.SMTPUserEmail,
                            Contact.Email,
                            Common.CurrenttblUser.tblContact.ContactID,
                            Contact.ContactID,
                            ProductType,
                            ContactActivityType,
                            IsNewZendevioContact,
                            Contact.FirstName, Common.CurrenttblUser.tblContact.FirstName, Common.CurrenttblUser.tblContact.LastName, Common.CurrentCustomer.CustomerNo, Common.curConfiguration.BusinessName, ZendevioContactNewPassword)

            ' An empty string from SendLiveAccessMail means the mail went out. Any other text is
            ' the error shown to the user.
            If ErrorMessage = "" Then
                AmountSuccessfullyProcessed = AmountSuccessfullyProcessed + 1
            Else
                ' Unable to send email.
                Reply.SetError("Send Email", ErrorMessage, "")
                Return Reply
            End If

            ' Update contact
            Dim C As New Contact(Common.ConnectionKey)
            ' The contact, with its ZendevioContactID, is saved only after its email is sent. If
            ' the email fails, the portal account still exists. A rerun then finds it by email and
            ' sends with IsNewZendevioContact False and an empty password.
            C.UpdateContact(Me.UpdateContext, Contact)

        Next

        ' These keys are the ones DisplayResults reads. Missing either would throw there.
        Dim ReplyObj As New Dictionary(Of String, Integer)
        ReplyObj.Add("AmountProcessed", AmountProcessed)
        ReplyObj.Add("AmountSuccessfullyProcessed", AmountSuccessfullyProcessed)

        ' The counts are attached only when the loop completes, so a successful reply always
        ' carries equal processed and succeeded counts.
        Reply.ReplyObject = ReplyObj

        Return Reply


    End Function

End Class
