' Handles the mail-composition side of the publish wizard. Switching wizard tabs changes which
' ribbon tabs and groups are shown, and activating an attachment enables its removal tool.
' GetAttachments turns the attachment list into mail attachments and prompts Retry/Cancel on each
' failure. The Cc button opens a fresh modal contact search limited to the Cc field; the search
' form's Modified event appends its Cc text to txtCCMail and closes it, and its Cancel event only
' closes it. The list items are the shared state: each item's Value is a file path or attachment
' name, and its Tag may hold a stream.
Partial Public Class frmPublishWizard
    Inherits Tortenix.CoreV4.frmBase

    Private Delegate Sub dShowPopupMenu(Key As String)

    Private Sub tcWizard_SelectedTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tcWizard.SelectedTabChanged
        ' ========================================================================================================
        ' Description: Carry out specific tasks depending on the tab selected
        '
        ' ========================================================================================================
        Select Case tcWizard.SelectedTab.Key
            Case "Message"      ' This is the Message tab
                tbManager.Ribbon.Tabs("Format").Visible = True
                tbManager.Ribbon.Tabs("Data").Visible = True
                tbManager.Ribbon.Tabs("Home").Groups("Attachments").Visible = False

            Case "Attachments"  ' This the attachments tab
                tbManager.Ribbon.Tabs("Format").Visible = False
                tbManager.Ribbon.Tabs("Data").Visible = False
                tbManager.Ribbon.Tabs("Home").Groups("Attachments").Visible = True

            Case Else
                tbManager.Ribbon.Tabs("Format").Visible = False
                tbManager.Ribbon.Tabs("Data").Visible = False
                tbManager.Ribbon.Tabs("Home").Groups("Attachments").Visible = False
        End Select
    End Sub

    Private Sub lvAttachments_ItemActivated(sender As Object, e As Infragistics.Win.UltraWinListView.ItemActivatedEventArgs) Handles lvAttachments.ItemActivated
        ' ========================================================================================================
        ' Description: Make the RemoveAttachment Tool on the ribbon active
        ' ========================================================================================================
        tbManager.Tools("RemoveAttachment").SharedProps.Enabled = True

    End Sub

    ''' <summary>
    ''' Builds one attachment per list item, in list order. Each pass rebuilds the whole list, and a
    ''' failed item shows a Retry/Cancel prompt. Another full pass runs only if the flag is Retry
    ''' when a pass ends, and the returned array holds whatever the last pass built.
    ''' </summary>
    Public Function GetAttachments() As System.Net.Mail.Attachment()
        Dim blnRetry As Boolean = True
        Dim lstAttach As New List(Of System.Net.Mail.Attachment)

        While blnRetry

            ' Cleared at the start of each pass, so a pass with no failures ends the loop.
            blnRetry = False

            For Each Item As Infragistics.Win.UltraWinListView.UltraListViewItem In lvAttachments.Items

                Dim strFileName As String = ""

                Try

                    Dim aAttachment As System.Net.Mail.Attachment

                    ' A stream in the Tag means clipboard content: the item's Value becomes the
                    ' attachment name and the prompt shows Clipboard. Otherwise Value is read as a
                    ' file path and opened.
                    If TypeOf (Item.Tag) Is IO.Stream Then
                        aAttachment = New System.Net.Mail.Attachment(CType(Item.Tag, IO.Stream), CStr(Item.Value))
                        strFileName = "Clipboard"

                    Else
                        strFileName = Item.Value

                        aAttachment = New System.Net.Mail.Attachment(CStr(Item.Value))
                    End If

                    lstAttach.Add(aAttachment)
                Catch ex As Exception

                    ' A file locked by another process gets its own wording, and any other
                    ' exception quotes its message; either way the user's choice decides whether
                    ' another pass follows.
                    If ex.Message.IndexOf("because it is being used by another process") > 1 Then

                        Select Case CoreV4.CoreFunctions.Prompt("The Attachment " & strFileName & " cannot be attached as it is currently open by another process", "Send Mail", MessageBoxButtons.RetryCancel)

                            Case DialogResult.Cancel
                                blnRetry = False

                            Case DialogResult.Retry
                                blnRetry = True

                        End Select
                    Else

                        Select Case CoreV4.CoreFunctions.Prompt("The Attachment " & strFileName & " cannot be attached - " & ex.Message, "Send Mail", MessageBoxButtons.RetryCancel)

                            Case DialogResult.Cancel
                                blnRetry = False

                            Case DialogResult.Retry
                                blnRetry = True

                        End Select
                    End If

                End Try

            Next

            ' Before a retry, attachments from this pass are disposed so their opened files are
            ' released. Those whose ContentStream is an item's Tag stream are kept, because the
            ' list items still hold those streams for the next pass.
            If blnRetry = True Then
                For Each aBuilt As System.Net.Mail.Attachment In lstAttach
                    Dim blnOwnStream As Boolean = True
                    For Each itmCheck As Infragistics.Win.UltraWinListView.UltraListViewItem In lvAttachments.Items
                        If itmCheck.Tag Is aBuilt.ContentStream Then blnOwnStream = False
                    Next
                    If blnOwnStream Then aBuilt.Dispose()
                Next
                lstAttach = New List(Of System.Net.Mail.Attachment)
            End If

        End While

        Return lstAttach.ToArray()
    End Function


    Private Sub EmailContactSearchForm_Cancel(sender As Object, e As EventArgs) Handles EmailContactSearchForm.Cancel

        EmailContactSearchForm.Close()
    End Sub

    Private Sub btnCc_Click(sender As Object, e As EventArgs) Handles btnCc.Click

        ' A new search form is created on each click, with the To and Bcc fields disabled so only
        ' Cc can be edited; ShowDialog blocks until the Modified or Cancel handler closes it.
        EmailContactSearchForm = New CoreV4.frmEmailContactSearch
        EmailContactSearchForm.EnableBccEmail = False
        EmailContactSearchForm.EnableToEmail = False
        EmailContactSearchForm.setSource("cc")
        EmailContactSearchForm.ShowDialog()
    End Sub

    Private Sub EmailContactSearchForm_Modified(sender As Object, e As EventArgs) Handles EmailContactSearchForm.Modified
        ' ========================================================================================================
        ' Description:  Append the search results to the existing data
        '               Close the Search form
        ' ========================================================================================================
        If EmailContactSearchForm.txtCcIsModified Then

            If txtCCMail.Text.Trim = "" Then
                txtCCMail.Text = EmailContactSearchForm.txtCc.Text
            Else
                txtCCMail.Text = txtCCMail.Text & ";" & EmailContactSearchForm.txtCc.Text
            End If
        End If
        EmailContactSearchForm.Close()

    End Sub


End Class
