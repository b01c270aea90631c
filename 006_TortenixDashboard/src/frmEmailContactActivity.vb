' Shows a stored contact-activity email read-only in a dialog and lets the user print or forward
' it. DisplayNotes must run first because it fills the fields and sets m_ContactActivity, which
' both toolbar actions read. It also creates a hidden print browser that exists only while the
' dialog is open. Printing adds a header of send details to the stored HTML. Forwarding rebuilds
' the attachments, decompressing stored bytes where needed, and passes them to a new email form.
Imports Tortenix.DataObject.Models

Public Class frmEmailContactActivity
    Dim m_ContactActivity As tblContactActivity
    Dim PrintHTML As String
    Dim PrintBrowser As WebBrowser

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ContactActivity"
    End Sub

    ''' <summary>
    ''' ShowDialog is modal, so this call blocks until the form closes. PrintBrowser is disposed
    ''' afterwards, so it is only alive while the toolbar can be clicked.
    ''' </summary>
    Public Sub DisplayNotes(ByVal tblContactActivity As tblContactActivity)
        m_ContactActivity = tblContactActivity

        txtFrom.Text = m_ContactActivity.tblUser.tblContact.Email
        txtTo.Text = m_ContactActivity.Email
        txtCc.Text = m_ContactActivity.CCMail
        txtBcc.Text = m_ContactActivity.BCCMail
        txtSubject.Text = m_ContactActivity.Subject
        lblDateSentValue.Text = CStr(m_ContactActivity.DateStamp)

        Me.WebBrowser1.DocumentText = m_ContactActivity.Notes

        PrintBrowser = New WebBrowser
        ' Navigating to about:blank gives the browser a Document, so OpenNew can be called on it
        ' when printing.
        PrintBrowser.Navigate("about:blank")

        Me.ShowDialog()
        PrintBrowser.Dispose()
    End Sub
    Private Sub tbManager_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick
        Select Case e.Tool.Key
            Case "Close"
                Me.Close()

            Case "PrintEmail"
                Dim Source As New System.Text.StringBuilder
                PrintHTML = Me.WebBrowser1.DocumentText

                Source.Append("<p>Date Sent: " & CStr(m_ContactActivity.DateStamp) & "</p>")
                Source.Append("<p>     From: " & m_ContactActivity.tblUser.tblContact.Email & "</p>")

                Source.Append("<p>       To: " & m_ContactActivity.Email & "</p>")
                Source.Append("<p>       CC: " & m_ContactActivity.CCMail & "</p>")
                Source.Append("<p>      BCC: " & m_ContactActivity.BCCMail & "</p>")
                Source.Append("<p>  Subject: " & m_ContactActivity.Subject & "</p>")
                Source.Append("<p></p>")

                ' InStr is 1-based and returns 0 when nothing is found. For "<html><body x>hi",
                ' "<body" is found at 7 and ">" at 14. Mid(PrintHTML, 1, 14) keeps "<html><body
                ' x>", so the header lands before "hi". Without a body tag, the HTML prints
                ' unchanged.
                Dim lStart As Integer = InStr(PrintHTML.ToLower(), "<body")
                If lStart > 0 Then
                    lStart = InStr(lStart + 1, PrintHTML, ">")
                    PrintHTML = Mid(PrintHTML, 1, lStart) & Source.ToString & Mid(PrintHTML, lStart + 1)
                End If

                PrintBrowser.Document.OpenNew(True).Write(PrintHTML)
                ' Lets pending messages run so the written document is processed before the print
                ' dialog opens.
                Application.DoEvents()
                PrintBrowser.ShowPrintDialog()
                Exit Select
            Case "ForwardEmail"
                Dim attachmentList As New List(Of Tortenix.CoreV4.ddEmailAttachment)

                For Each attachement As tblContactActivityAttachment In m_ContactActivity.tblContactActivityAttachments
                    Dim attachmentObject As New CoreV4.ddEmailAttachment

                    ' The name and type come from the linked shared attachment when there is one,
                    ' otherwise from the row itself.
                    If attachement.tblContactActivitySharedAttachment IsNot Nothing Then
                        attachmentObject.AttachmantName = attachement.tblContactActivitySharedAttachment.AttachmentName
                        attachmentObject.AttachmentType = attachement.tblContactActivitySharedAttachment.AttachmentType
                    Else
                        attachmentObject.AttachmantName = attachement.AttachmentName
                        attachmentObject.AttachmentType = attachement.AttachmentType
                    End If

                    ' Byte sources in order: the row's own zipped image, then the shared
                    ' attachment's zipped image when SharedAttachmentID has a value, otherwise the
                    ' raw Attachment bytes.
                    If attachement.isZipped Then
                        Dim cs As New CoreV4.CompressStream
                        attachmentObject.Attachment = cs.Decompress(attachement.ZippedImage)
                    ElseIf attachement.SharedAttachmentID.HasValue Then
                        Dim cs As New CoreV4.CompressStream
                        attachmentObject.Attachment = cs.Decompress(attachement.tblContactActivitySharedAttachment.AttachmentZippedImage)
                    Else
                        attachmentObject.Attachment = attachement.Attachment
                    End If

                    attachmentList.Add(attachmentObject)
                Next

                Dim em As New CoreV4.frmEmail

                ' Forwards the stored subject and HTML notes; the header built for printing is not
                ' included.
                em.Display(Me.m_ContactActivity.Subject, Me.m_ContactActivity.Notes, attachmentList)
                Exit Select
        End Select
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        tbManager.Ribbon.ApplicationMenuButtonImage = CoreV4.StyleManager.LogoMenu
        Me.Icon = CoreV4.StyleManager.Icon
        'Add any initialization after the InitializeComponent() call.

    End Sub

End Class
