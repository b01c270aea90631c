' Publishes a batch of analysis documents from a non-modal window: some are printed and others are
' emailed as PDF attachments, and each row's outcome shows in a grid. Display binds the document
' list to the grid, stores the shared email settings and then runs Publish on the UI thread.
' Publish hands email rows to thread-pool workers and caps how many are outstanding. Print rows
' are counted done at once and are printed together after the loop. PublishedDocCnt is the shared
' completion counter behind that cap, the progress bar and the one-time finishing step in
' UpdateDisplay.
Imports System.ComponentModel
Imports System.Threading
Imports Infragistics.Documents.Reports.Report
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Common

Public Class frmPublishDocuments : Inherits CoreV4.frmBase

    Private m_AnalysisDocument As AnalysisDocument
    Private m_HTMLFileLocation As String
    Private m_EmailPlainText As String
    Private m_EmailHTML As String
    Private m_CCEmail As String
    Private m_BCCEmail As String
    Private m_EmailSubject As String
    ''' <summary>
    ''' Extra attachments added to every email. The array is also the lock object, because every
    ''' worker rewinds and copies these same streams.
    ''' </summary>
    Private m_Attachments As System.Net.Mail.Attachment()

    ''' <summary>
    ''' Set for the whole run of Publish and cleared only in the completion block of UpdateDisplay.
    ''' While it is set, closing the form asks for confirmation.
    ''' </summary>
    Private Publishing As Boolean = False
    Private DocumentsToPrint As Boolean = False
    ''' <summary>
    ''' Finished-row count, raised with Interlocked by both the UI thread and pool threads. It is
    ''' compared with the list count to detect the end of the run.
    ''' </summary>
    Private PublishedDocCnt As Integer
    ''' <summary>
    ''' Starts as Nothing. VB string comparison treats Nothing as equal to "", so the first SMS
    ''' error is still captured.
    ''' </summary>
    Private FirstSMSErrorMessage As String
    ''' <summary>
    ''' Makes sure the completion block runs once, even though UpdateDisplay is called by every
    ''' worker and again at the end of Publish.
    ''' </summary>
    Private SMSNotificationSent As Boolean = False

    Public ReadOnly Property PublishComplete() As Boolean
        Get
            ' An empty list gives True. Any row left NotPublished, because it was never sent or
            ' its email failed, gives False.
            PublishComplete = True
            For Each AnalysisDocumentData As AnalysisDocumentData In m_AnalysisDocument.AnalysisDocumentList
                If AnalysisDocumentData.PublishStatus = AnalysisDocumentData.PublishStatusEnum.NotPublished Then
                    PublishComplete = False
                    Exit Property
                End If
            Next
        End Get
    End Property

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        btnContinue.Visible = False

        Me.Icon = StyleManager.Icon
    End Sub

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "InsightPublishDocuments"
    End Sub

    Public Overloads Function Display(ByVal AnalysisDocument As AnalysisDocument, ByVal EmailSubject As String, ByVal HTMLFileLocation As String, ByVal EmailHTML As String, ByVal EmailPlainText As String, ByVal CCEmail As String, ByVal BCCEmail As String, ByVal Attachments() As System.Net.Mail.Attachment) As System.Windows.Forms.DialogResult

        m_EmailSubject = EmailSubject
        m_AnalysisDocument = AnalysisDocument
        m_Attachments = Attachments

        dgPublished.DataSource = m_AnalysisDocument.AnalysisDocumentList
        dgPublished.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False
        dgPublished.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        dgPublished.DisplayLayout.Bands(0).Columns("DocumentName").Header.Caption = "Document"
        dgPublished.DisplayLayout.Bands(0).Columns("DocumentName").Width = 125
        dgPublished.DisplayLayout.Bands(0).Columns("SectionName").Header.Caption = "Recipient"
        dgPublished.DisplayLayout.Bands(0).Columns("SectionName").Width = 125
        dgPublished.DisplayLayout.Bands(0).Columns("PublishMethod").Header.Caption = "Method"
        dgPublished.DisplayLayout.Bands(0).Columns("PublishMethod").Width = 55
        dgPublished.DisplayLayout.Bands(0).Columns("PortalPublishNotificationMethod").Header.Caption = "Notification"
        dgPublished.DisplayLayout.Bands(0).Columns("PublishEmail").Header.Caption = "Email Address"
        dgPublished.DisplayLayout.Bands(0).Columns("PublishEmail").Width = 100
        dgPublished.DisplayLayout.Bands(0).Columns("PublishSMS").Header.Caption = "SMS Number"
        dgPublished.DisplayLayout.Bands(0).Columns("PublishSMS").Width = 70
        dgPublished.DisplayLayout.Bands(0).Columns("PublishStatus").Header.Caption = "Published"
        dgPublished.DisplayLayout.Bands(0).Columns("PublishStatus").Width = 100
        dgPublished.DisplayLayout.Bands(0).Columns("PublishResults").Header.Caption = "Result"
        dgPublished.DisplayLayout.Bands(0).Columns("PublishResults").Width = 100

        ' Key and data columns stay bound so the rows keep their data, but they are hidden from
        ' the user.
        dgPublished.DisplayLayout.Bands(0).Columns("PublishDocumentKey").Hidden = True
        dgPublished.DisplayLayout.Bands(0).Columns("ContactID").Hidden = True
        dgPublished.DisplayLayout.Bands(0).Columns("FixedDocument").Hidden = True
        dgPublished.DisplayLayout.Bands(0).Columns("SectionNo").Hidden = True
        dgPublished.DisplayLayout.Bands(0).Columns("dataObject").Hidden = True

        m_HTMLFileLocation = HTMLFileLocation
        m_EmailPlainText = EmailPlainText
        m_EmailHTML = EmailHTML
        m_CCEmail = CCEmail
        m_BCCEmail = BCCEmail

        dgPublished.DataBind()

        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        ' Show returns at once. DoEvents lets the form and grid paint before Publish takes over
        ' the UI thread.
        MyBase.Show()
        Application.DoEvents()
        Publish()

    End Function

    Private Sub Publish()


        Publishing = True
        PublishedDocCnt = 0
        Dim PublishInProgress As Integer = 0

        StatusBar.Panels.Item("ProgressBar").ProgressBarInfo.Maximum = m_AnalysisDocument.AnalysisDocumentList.Count

        Dim DocumentNo As Integer

        ' Every row, including ones already published, shows "Pending" until a worker or the final
        ' refresh replaces it.
        For DocumentNo = 0 To m_AnalysisDocument.AnalysisDocumentList.Count - 1
            Dim AnalysisDocumentData As AnalysisDocumentData = m_AnalysisDocument.AnalysisDocumentList(DocumentNo)
            AnalysisDocumentData.PublishResults = "Pending"
        Next

        dgPublished.Refresh()

        For DocumentNo = 0 To m_AnalysisDocument.AnalysisDocumentList.Count - 1

            Dim AnalysisDocumentData As AnalysisDocumentData = m_AnalysisDocument.AnalysisDocumentList(DocumentNo)
            ' Only NotPublished rows are sent, so calling Publish again retries just the failed or
            ' untried rows.
            If AnalysisDocumentData.PublishStatus = AnalysisDocumentData.PublishStatusEnum.NotPublished Then

                'Stop loading more threads when 5 are publishing
                Do While PublishInProgress - PublishedDocCnt > 4
                    ' This waits on the UI thread. It still makes progress because workers
                    ' increment PublishedDocCnt before they Invoke UpdateDisplay. Example: 5
                    ' dispatched and 0 done gives 5 > 4, so it sleeps; after one worker finishes,
                    ' 5 - 1 = 4 and dispatching resumes.
                    Thread.Sleep(1000)
                Loop

                ' The report is built on the UI thread. The worker only renders and sends it.
                Dim DocumentReport As Infragistics.Documents.Reports.Report.Report = m_AnalysisDocument.CreateDocument(DocumentNo)
                AnalysisDocumentData.PublishStatus = AnalysisDocumentData.PublishStatusEnum.Publishing

                ProcessDocuments(AnalysisDocumentData, DocumentReport, DocumentNo)
                ' Counted as dispatched whether it was queued to a worker or finished inline as a
                ' print row.
                PublishInProgress = PublishInProgress + 1

            Else
                ' A row published earlier counts as done straight away.
                PublishInProgress = PublishInProgress + 1
                Interlocked.Increment(PublishedDocCnt)
            End If
            Application.DoEvents()
        Next

        ' Print rows, including email rows that had no address, are printed in one pass after
        ' every row has been dispatched.
        If DocumentsToPrint = True Then
            m_AnalysisDocument.PrintPublishToPrintSections()
        End If
        ' This final call covers batches with no email rows, where no worker will ever call
        ' UpdateDisplay. If workers are still running, the count is below the total and only the
        ' progress bar and grid are refreshed.
        UpdateDisplay()

    End Sub

    Private Sub ProcessDocuments(ByVal AnalysisDocumentData As AnalysisDocumentData, ByVal DocumentReport As Infragistics.Documents.Reports.Report.Report, ByVal SectionNo As Integer)
        ' Rows whose method is neither Print nor Email are not queued or counted here.
        Select Case AnalysisDocumentData.PublishMethod
            Case Tortenix.CoreV4.Common.PublishMethodEnum.Print
                DocumentsToPrint = True
                ' Print rows are counted done at once and keep the Publishing status set by
                ' Publish.
                Interlocked.Increment(PublishedDocCnt)

            Case Tortenix.CoreV4.Common.PublishMethodEnum.Email

                If AnalysisDocumentData.PublishEmail <> "" Then

                    ' QueueUserWorkItem passes a single Object, so the row and its report go in a
                    ' two-element array that EmailDocument reads back by index.
                    Dim args(1) As Object
                    args(0) = AnalysisDocumentData
                    args(1) = DocumentReport
                    System.Threading.ThreadPool.QueueUserWorkItem(AddressOf EmailDocument, args)

                Else
                    ' A row with no email address falls back to printing, and the grid shows the
                    ' changed method.
                    AnalysisDocumentData.PublishMethod = PublishMethodEnum.Print
                    DocumentsToPrint = True
                    Interlocked.Increment(PublishedDocCnt)
                End If

        End Select

        Application.DoEvents()
    End Sub

    Private Sub UpdateDisplay()
        StatusBar.Panels.Item("ProgressBar").ProgressBarInfo.Value = PublishedDocCnt
        dgPublished.Refresh()

        ' Example: with 6 rows, the call that raises the count to 6 enters this block. A later
        ' caller finds SMSNotificationSent already True.
        If PublishedDocCnt >= m_AnalysisDocument.AnalysisDocumentList.Count And SMSNotificationSent = False Then

            'Send SMS notification of e-mail
            SMSNotificationSent = True

            Dim FirstErrorMessage As String = ""

            For DocumentNo As Integer = 0 To m_AnalysisDocument.AnalysisDocumentList.Count - 1
                Dim AnalysisDocumentData As AnalysisDocumentData = m_AnalysisDocument.AnalysisDocumentList(DocumentNo)
                ' The notice goes to every row marked EmailandSMS whose email was sent.
                If AnalysisDocumentData.PortalPublishNotificationMethod = AnalysisDocumentData.PortalPublishNotificationMethodEnum.EmailandSMS AndAlso AnalysisDocumentData.PublishStatus = AnalysisDocumentData.PublishStatusEnum.PublishedEmail Then
                    ' Each qualifying row gets its own SMS send with a single recipient, the row's
                    ' SMS number.
                    Dim SMS As New SMS
                    Dim SMSList As New List(Of SMS.SendSMSStruct)
                    With SMSList
                        Dim EMNStruct As New SMS.SendSMSStruct
                        EMNStruct.LocalMessageId = Guid.NewGuid
                        EMNStruct.RecipientID = Nothing
                        EMNStruct.TelNo = AnalysisDocumentData.PublishSMS
                        .Add(EMNStruct)
                    End With

                    ' Only the first non-empty error across all rows is kept, so a single message
                    ' is shown after the loop.
                    If SMS.SendSMS(SMSList, "A copy of your " & AnalysisDocumentData.DocumentName & " has been emailed to you", "", FirstErrorMessage) = False Then
                        If FirstErrorMessage <> "" And FirstSMSErrorMessage = "" Then
                            FirstSMSErrorMessage = FirstErrorMessage
                        End If
                    End If
                End If
            Next

            If FirstSMSErrorMessage <> "" Then
                CoreFunctions.ShowErrorMessage(FirstSMSErrorMessage, "Publish Documents")
            End If

            ' Clearing the flag here lets the form close without the abort prompt once Continue
            ' appears.
            Publishing = False
            StatusBar.Panels.Item("Process").Text = "Complete "
            lblTitle.Text = "Publishing Complete"
            btnContinue.Visible = True
        End If

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread. It writes its result into the row and then marshals a display
    ''' refresh back to the UI thread.
    ''' </summary>
    Private Sub EmailDocument(ByVal args As Object)

        Dim AnalysisDocumentData As AnalysisDocumentData = args(0)
        Dim DocumentReport As Infragistics.Documents.Reports.Report.Report = args(1)
        Dim Mail As New Tortenix.CoreV4.Mail
        Dim Results As String = ""

        If AnalysisDocumentData.PublishEmail <> "" Then
            Try
                Using File As New System.IO.MemoryStream()
                    Dim AttachmentList As New List(Of System.Net.Mail.Attachment)

                    ' The PDF is rendered into memory and rewound, so the attachment reads it from
                    ' the start.
                    DocumentReport.Publish(File, FileFormat.PDF)
                    File.Position = 0

                    Dim Attachment As System.Net.Mail.Attachment = New System.Net.Mail.Attachment(File, AnalysisDocumentData.DocumentName & ".PDF")

                    AttachmentList.Add(Attachment)

                    ' A Nothing array throws here. That case is reported by the catch
                    ' below as an attachment problem. Each mail gets its own copy of the shared
                    ' attachments.
                    SyncLock m_Attachments
                        For Each SharedAttachment As System.Net.Mail.Attachment In m_Attachments
                            Dim AttachmentCopy As New System.IO.MemoryStream()
                            ' Rewinding under the lock means another worker's copy cannot leave
                            ' the position at the end, which would produce an empty copy.
                            If SharedAttachment.ContentStream.CanSeek Then SharedAttachment.ContentStream.Position = 0
                            SharedAttachment.ContentStream.CopyTo(AttachmentCopy)
                            AttachmentCopy.Position = 0
                            ' Each copy is a new attachment built from the copied bytes and the
                            ' original content type, so every mail owns its streams.
                            AttachmentList.Add(New System.Net.Mail.Attachment(AttachmentCopy, New System.Net.Mime.ContentType(SharedAttachment.ContentType.ToString())))
                        Next
                    End SyncLock

                    Dim ErrorMessage As String = ""

                    ' Both templates are merged with this row's data object, so each recipient
                    ' gets personalised content.
                    Dim MailContent As String = Tortenix.CoreV4.CoreFunctions.MergeContentText(m_EmailHTML, AnalysisDocumentData.DataObject)
                    Dim MailPlainText As String = Tortenix.CoreV4.CoreFunctions.MergeContentText(m_EmailPlainText, AnalysisDocumentData.DataObject)

                    ' SendMail runs inside the Using block, so the PDF stream is still open while
                    ' the mail is sent.
                    If Mail.SendMail(Tortenix.CoreV4.Common.curSMTPSettings.SMTPUserEmail, AnalysisDocumentData.PublishEmail, m_CCEmail, m_BCCEmail, m_EmailSubject, m_HTMLFileLocation, MailContent, MailPlainText, ErrorMessage, AnalysisDocumentData.ContactID, Nothing, Nothing, AttachmentList.ToArray) Then
                        ' PublishedEmail is the status UpdateDisplay checks before it sends an SMS
                        ' notice.
                        AnalysisDocumentData.PublishStatus = AnalysisDocumentData.PublishStatusEnum.PublishedEmail
                        AnalysisDocumentData.PublishResults = "Successful"

                    Else
                        ' Resetting to NotPublished makes PublishComplete False and lets a later
                        ' Publish retry this row.
                        AnalysisDocumentData.PublishStatus = AnalysisDocumentData.PublishStatusEnum.NotPublished
                        AnalysisDocumentData.PublishResults = "Failed - " & ErrorMessage
                        Mail.LogInvalidPublish(AnalysisDocumentData.ContactID, AnalysisDocumentData.PublishEmail, m_CCEmail, m_BCCEmail, m_EmailSubject, Tortenix.CoreV4.Common.curSMTPSettings.SMTPUserEmail, Tortenix.CoreV4.Common.CurrenttblUser.UserID, ErrorMessage)
                    End If
                End Using


            Catch ex As Exception

                ' Any exception from rendering, copying or sending ends here with the same status
                ' as a failed send.
                AnalysisDocumentData.PublishStatus = AnalysisDocumentData.PublishStatusEnum.NotPublished
                AnalysisDocumentData.PublishResults = "Problem creating attachment - " & ex.Message
                Mail.LogInvalidPublish(AnalysisDocumentData.ContactID, AnalysisDocumentData.PublishEmail, m_CCEmail, m_BCCEmail, m_EmailSubject, Tortenix.CoreV4.Common.curSMTPSettings.SMTPUserEmail, Tortenix.CoreV4.Common.CurrenttblUser.UserID, "Problem creating attachment - " & ex.Message)

            End Try

        Else
            AnalysisDocumentData.PublishStatus = AnalysisDocumentData.PublishStatusEnum.NotPublished
            AnalysisDocumentData.PublishResults = "No email address supplied"
            Mail.LogInvalidPublish(AnalysisDocumentData.ContactID, AnalysisDocumentData.PublishEmail, m_CCEmail, m_BCCEmail, m_EmailSubject, Tortenix.CoreV4.Common.curSMTPSettings.SMTPUserEmail, Tortenix.CoreV4.Common.CurrenttblUser.UserID, "No email address supplied")
        End If

        ' The count is raised before the Invoke below, so the throttle loop in Publish sees the
        ' finish even while the UI thread sleeps.
        Interlocked.Increment(PublishedDocCnt)


        Try
            ' If the form is already closed, Invoke throws. The refresh is then skipped and the
            ' row data still holds the result.
            Me.dgPublished.Invoke(New MethodInvoker(AddressOf UpdateDisplay))
        Catch ex As Exception
        End Try

    End Sub

    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        StatusBar.Panels.Item("ProgressBar").ProgressBarInfo.Value = 0
        Me.Close()
    End Sub

    Private Sub frmPublishDocuments_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Publishing = True Then
            ' Only an explicit Yes lets the form close during publishing. No and Cancel both keep
            ' it open.
            If Tortenix.CoreV4.CoreFunctions.Prompt("The publishing progress is still in progress - Do you want to abort?", "Publishing", MessageBoxButtons.YesNoCancel) <> System.Windows.Forms.DialogResult.Yes Then
                e.Cancel = True
            End If
        End If
    End Sub
End Class
