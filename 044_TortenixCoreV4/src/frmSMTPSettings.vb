''' <summary>
''' A dialog that edits the shared curSMTPSettings object. Load copies its values into the controls,
''' and SaveDetails checks the input, writes it back and calls SaveSettings; both OK and Test go
''' through SaveDetails. OptSMTPMethod picks "P", where only the reply-to address is required and
''' its sender verification is shown, or "S", a direct SMTP server with optional credentials.
''' verifySenderEmail asks the data proxy for the address's status and updates the label, image and
''' verify button. It runs silently on load, on method change and on leaving the reply-to box, and
''' interactively from the verify button.
''' </summary>
Public Class frmSMTPSettings

    ''' <summary>
    ''' An empty value means there is no default, so Load shows the saved address and leaves it
    ''' editable.
    ''' </summary>
    Dim m_DefaultEmailAddress As String = ""

    Public Sub InitialiseWithDefaultEmailAddress(ByVal DefaultEmailAddress As String)

        ' This is read only in the Load handler, so it must be set before the form is shown to
        ' have any effect.
        m_DefaultEmailAddress = DefaultEmailAddress


    End Sub

    Private Sub frmCredentials_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Icon = StyleManager.Icon

        txtReplyToEmail.Text = curSMTPSettings.SMTPUserEmail
        txtSMTPServer.Text = curSMTPSettings.SMTPServer
        ' Val reads the leading numeric part of the stored text and gives 0 when there is none.
        txtPortNo.Value = Val(curSMTPSettings.SMTPPortNo)
        txtDomainName.Text = curSMTPSettings.SMTPDomainName
        txtUsername.Text = curSMTPSettings.SMTPUsername
        ' Both password boxes get the same value, so the match check in SaveDetails passes unless
        ' the user edits only one of them.
        txtPassword.Text = curSMTPSettings.getPlainTextPassword
        txtPassword1.Text = curSMTPSettings.getPlainTextPassword
        chkEnableSSL.Checked = curSMTPSettings.SMTPEnableSSl
        txtEmailAddress.Text = curSMTPSettings.SMTPUserEmail

        txtEmailAddress.ReadOnly = False
        txtEmailAddress.Enabled = True

        ' An empty saved username is treated as default credentials, so the username, password and
        ' domain panel is hidden.
        If txtUsername.Text = "" Then

            pnlUserDetails.Visible = False
            chkUseDefaultCredentials.Checked = True

        Else

            pnlUserDetails.Visible = True
            chkUseDefaultCredentials.Checked = False

        End If

        ' The default address is only used when nothing is saved. With default "a@b" and a blank
        ' saved address, the box shows "a@b" as read-only; with a saved "c@d", it shows "c@d" and
        ' stays editable.
        If Not (m_DefaultEmailAddress = "") Then

            If curSMTPSettings.SMTPUserEmail = "" Then

                txtEmailAddress.Text = m_DefaultEmailAddress
                txtEmailAddress.ReadOnly = True

            Else

                txtEmailAddress.Text = curSMTPSettings.SMTPUserEmail
                txtEmailAddress.ReadOnly = False
                txtEmailAddress.Enabled = True

            End If

        Else

            txtEmailAddress.Text = curSMTPSettings.SMTPUserEmail
            txtEmailAddress.ReadOnly = False
            txtEmailAddress.Enabled = True

        End If

        If curSMTPSettings.UseTortenixMailRouter Then

            OptSMTPMethod.Value = "P"

            ' This runs in silent mode, so opening the form never prompts the user and only
            ' refreshes the verification display.
            verifySenderEmail(False)

        Else

            OptSMTPMethod.Value = "S"

        End If

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' When validation fails, SaveDetails has already shown a message and the dialog stays
        ' open.
        If SaveDetails() Then

            DialogResult = Windows.Forms.DialogResult.OK
            Close()

        End If

    End Sub

    ''' <summary>
    ''' Returns False at the first failed check, without changing curSMTPSettings. Otherwise it
    ''' writes every field, persists them and returns True.
    ''' </summary>
    Private Function SaveDetails() As Boolean

        If OptSMTPMethod.Value = "P" Then

            'check we have an email address to use for the verified sender
            If txtReplyToEmail.Text = "" Then
                MessageBox.Show("You must enter an Email Address", "Email Settings")
                Return False
            End If

        Else

            If txtEmailAddress.Text = "" Then

                MessageBox.Show("You must enter an Email Address", "Check SMTP Server")
                Return False

            End If

            If txtSMTPServer.Text = "" Then

                MessageBox.Show("You must enter a SMTP server name", "Check SMTP Server")
                Return False

            End If

            ' The password match is only checked in "S" mode. In "P" mode the password text is
            ' still written below whenever default credentials are unchecked.
            If Not chkUseDefaultCredentials.Checked Then

                If txtPassword.Text <> txtPassword1.Text Then

                    MessageBox.Show("Password must match", "Check password")
                    Return False
                End If

            End If

        End If

        If Not chkUseDefaultCredentials.Checked Then

            curSMTPSettings.SMTPUsername = txtUsername.Text
            curSMTPSettings.SMTPPassword = txtPassword.Text
            curSMTPSettings.SMTPDomainName = txtDomainName.Text

        Else

            ' Choosing default credentials clears any stored username, password and domain.
            curSMTPSettings.SMTPUsername = ""
            curSMTPSettings.SMTPPassword = ""
            curSMTPSettings.SMTPDomainName = ""

        End If

        'SMTP Sever parameters
        curSMTPSettings.SMTPServer = txtSMTPServer.Text
        ' CInt rounds a fractional value to the nearest integer.
        curSMTPSettings.SMTPPortNo = CInt(txtPortNo.Value)

        ' Both methods store their address in the same SMTPUserEmail property, so only the address
        ' for the selected method is kept.
        If OptSMTPMethod.Value = "P" Then

            curSMTPSettings.UseTortenixMailRouter = True

            curSMTPSettings.SMTPUserEmail = txtReplyToEmail.Text

        Else

            curSMTPSettings.UseTortenixMailRouter = False

            curSMTPSettings.SMTPUserEmail = txtEmailAddress.Text

        End If
        curSMTPSettings.SMTPEnableSSl = chkEnableSSL.Checked

        'Save the settings
        curSMTPSettings.SaveSettings()

        Return True

    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' Or evaluates both sides. The result is OK when both server and username are filled in,
        ' even though nothing is saved here, and Cancel otherwise.
        If txtSMTPServer.Text = "" Or txtUsername.Text = "" Then

            DialogResult = Windows.Forms.DialogResult.Cancel

        Else

            DialogResult = Windows.Forms.DialogResult.OK

        End If

        Me.Close()

    End Sub

    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click

        ' Testing saves first, so the settings stay persisted even if the test send fails.
        If SaveDetails() Then

            Dim strMsg As String
            Dim strErr As String = ""

            strMsg = "You have pressed on the Test Mail settings button.  This has sent an email message to your email address."

            ' The test mail is sent from the saved address to itself, and strErr is shown to the
            ' user when sending fails.
            If Not New Mail().SendMail(curSMTPSettings.SMTPUserEmail, curSMTPSettings.SMTPUserEmail, "", "", "Test sending mail to yourself", "", "", strMsg, strErr, Guid.Empty, Guid.Empty, Nothing, Nothing) Then

                MessageBox.Show("Sending Mail To " & curSMTPSettings.SMTPUserEmail & " Failed - " & strErr)

            Else

                MessageBox.Show("Mail has been sent")

            End If

        End If

    End Sub

    Private Sub chkUseDefaultCredentials_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseDefaultCredentials.CheckedChanged

        If chkUseDefaultCredentials.Checked Then
            pnlUserDetails.Visible = False
        Else
            pnlUserDetails.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' This routine will verify the email address of the user
    ''' <para>1. If Interactive is TRUE then the user can be asked to (re)send a verification email</para>
    ''' <para>2. If Interactive if FALSE then this routine is silent and won't interact with the user</para>
    ''' </summary>
    ''' <param name="interactive">This indicates if the person calling this routine wants a User Interface to be used to interact with the user. TRUE = UI interaction. FALSE = silent moed</param>
    ''' <remarks></remarks>
    Private Sub verifySenderEmail(ByVal interactive As Boolean)

        ' In "S" mode, or with an empty reply-to address, the display is left unchanged.
        If OptSMTPMethod.Value = "P" AndAlso txtReplyToEmail.Text <> "" Then

            Dim tortenixMail As New Tortenix.Manager.DataProxy.TortenixMail()

            ' The proxy answers "V", "U" or "S". Any other value matches no case and leaves the
            ' display as it was.
            Select Case tortenixMail.IsSenderEmailVerified(txtReplyToEmail.Text)

                Case "V" 'verification has passed

                    pbEmailVerified.Visible = True
                    lblVerificationStatus.Text = "(Verified)"
                    pbEmailVerified.Image = My.Resources.Resources.Tick32
                    btnVerify.Visible = False

                Case "U" 'email has not been verified

                    ' In silent mode the prompt is skipped, but the status below is still set to
                    ' not verified.
                    If interactive Then

                        Dim result As MsgBoxResult = MsgBox("This email address has not been verified for sending from Tortenix. To verify it for sending, Tortenix will send an email with a verification link to the email address. Click 'Yes' to send the verification email.", MsgBoxStyle.YesNo, "Email Settings")

                        If result = MsgBoxResult.Yes Then

                            'send the verification request
                            tortenixMail.QueueSenderVerificationEmailRequest(txtReplyToEmail.Text)
                            ' The request is only queued at this point, so the status stays not
                            ' verified until a later check returns "V".
                            MsgBox(String.Format("A verification email has been sent to {0}. Please click the verification line in the email and then click the 'verify' button to confirm verification.", txtReplyToEmail.Text), MsgBoxStyle.OkOnly, "Email Settings")

                        End If

                    End If

                    lblVerificationStatus.Text = "(Not Verified)"
                    pbEmailVerified.Image = My.Resources.Resources.QuestionMark32
                    btnVerify.Visible = True

                Case "S" 'verification request sent move to check email message

                    ' Resending is offered only when the call is interactive; either way the
                    ' display shows not verified.
                    If interactive Then

                        Dim result As MsgBoxResult = MsgBox("A verification email has already been sent for the email address. Resend verification email?", MsgBoxStyle.YesNo, "Email Settings")

                        If result = MsgBoxResult.Yes Then

                            tortenixMail.ResendVerificationEmail(txtReplyToEmail.Text)

                        End If

                    End If

                    lblVerificationStatus.Text = "(Not Verified)"
                    pbEmailVerified.Image = My.Resources.Resources.QuestionMark32
                    btnVerify.Visible = True

            End Select

        End If

    End Sub

    Private Sub txtReplyToEmail_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtReplyToEmail.Leave

        verifySenderEmail(False)

    End Sub

    Private Sub OptSMTPMethod_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptSMTPMethod.ValueChanged

        'make sure we show the right tab for the SMTP selected method
        tcEmailSettings.Tabs(OptSMTPMethod.Value.ToString()).Selected = True

        verifySenderEmail(False)

    End Sub

    Private Sub txtReplyToEmail_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtReplyToEmail.TextChanged

        ' Any edit marks the address as unverified until the next check, which runs when the box
        ' loses focus or the verify button is clicked.
        lblVerificationStatus.Text = "(Not Verified)"
        pbEmailVerified.Image = My.Resources.Resources.QuestionMark32
        btnVerify.Visible = True

    End Sub

    Private Sub btnVerify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVerify.Click

        ' This is the only interactive call, so prompts to send or resend a verification email
        ' come only from this button.
        verifySenderEmail(True)

    End Sub
End Class
