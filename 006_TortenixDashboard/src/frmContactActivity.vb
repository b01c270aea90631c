''' <summary>
''' Shows a contact activity's stored text in a modal dialog and, for annotations, writes the edited
''' text back to that activity when the dialog closes. Callers use DisplayNotes or
''' DisplayAnnotation; each stores the activity in m_ContactActivity, fills the controls and then
''' blocks in ShowDialog. DisplayNotes picks a rich text, HTML or plain text tab by scanning the
''' notes for markers, and picks the icon and labels from the activity type. On closing, the
''' FormClosing handler uses the label text and read-only flag set earlier to decide whether to
''' save.
''' </summary>
Public Class frmContactActivity
    Inherits Tortenix.CoreV4.frmBase

    ''' <summary>
    ''' Holds the activity passed to the last Display call; the closing handler writes the
    ''' annotation into it, so a Display method must run before the form closes.
    ''' </summary>
    Private m_ContactActivity As Tortenix.DataObject.Models.tblContactActivity

    Protected Overrides Sub SetFunctionKey()
        Me.m_FunctionKey = "ContactActivity"
    End Sub
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' An empty Notes string gives an editable note box labelled "New Note" and skips type
    ''' detection; the closing handler does not save it because the label is not "Annotation".
    ''' </summary>
    Public Overloads Sub DisplayNotes(ByVal Notes As String, ByVal isReadOnly As Boolean, ByVal tblContactActivity As Tortenix.DataObject.Models.tblContactActivity)
        'Open and show the notes of the selected contact activity.
        m_ContactActivity = tblContactActivity

        If Notes = "" Then
            tcCorrespondence.Visible = False
            txtNotes.Text = ""
            txtNotes.ReadOnly = False
            lblType.Text = "New Note"
        Else
            Dim strSubject As String = ""
            ' InStr positions are 1-based and 0 means not found, so the If tests below treat any
            ' nonzero position as a match.
            Dim intRTFPos As Integer = InStr(1, Notes, "{\rtf")
            Dim intHTMLPos As Integer = InStr(1, Notes.ToLower, "<!doctype html")
            Dim intSubjectPos As Integer = InStr(1, Notes, Environment.NewLine)
            ' Activities stamped before a fixed cutoff may hold rich text and keep their subject
            ' inside the notes; later ones are only checked for HTML, which takes its subject from
            ' the Subject field.
            If tblContactActivity.DateStamp < "31-Jul-2014" Then
                If intRTFPos Then
                    'Show Rich Text
                    strSubject = Mid(Notes, 10, Math.Max(0, intRTFPos - 10))
                    Dim strRTFData As String = Mid(Notes, intRTFPos)
                    tcCorrespondence.Tabs.Item("RichText").Selected = True
                    rtbRich.Rtf = strRTFData
                    rtbRich.ReadOnly = isReadOnly
                ElseIf intHTMLPos Then
                    'Show html
                    strSubject = Mid(Notes, 10, Math.Max(0, intHTMLPos - 10))
                    Dim strHTMLData As String = Notes
                    tcCorrespondence.Tabs.Item("HTML").Selected = True
                    txtHTML.DocumentText = Notes
                Else
                    'Plain text
                    tcCorrespondence.Tabs.Item("PlainText").Selected = True
                    ' With no line break intSubjectPos is 0, so the length clamps to 0 and the
                    ' subject is empty; the whole notes text is shown either way.
                    strSubject = Mid(Notes, 10, Math.Max(0, intSubjectPos - 10))
                    Dim strPlainData As String = Mid(Notes, intSubjectPos + 1)
                    txtPlain.Text = Notes
                    txtPlain.ReadOnly = isReadOnly
                End If
            Else
                If intHTMLPos Then
                    'Show html
                    strSubject = tblContactActivity.Subject
                    Dim strHTMLData As String = tblContactActivity.Notes

                    tcCorrespondence.Tabs.Item("HTML").Selected = True
                    txtHTML.DocumentText = Notes
                Else
                    'Plain text
                    tcCorrespondence.Tabs.Item("PlainText").Selected = True
                    strSubject = Mid(Notes, 10, Math.Max(0, intSubjectPos - 10))
                    Dim strPlainData As String = Mid(Notes, intSubjectPos + 1)
                    txtPlain.Text = Notes
                    txtPlain.ReadOnly = isReadOnly
                End If
            End If

            ' Only the email types show the subject line; letters, calls and texts hide it and
            ' just set their icon and label.
            Select Case CType(tblContactActivity.ContactActivityType, Tortenix.DataObject.Models.tblContactActivity.ContactActivityTypeEnum)
                Case Tortenix.DataObject.Models.tblContactActivity.ContactActivityTypeEnum.OutgoingEmail, Tortenix.DataObject.Models.tblContactActivity.ContactActivityTypeEnum.IncomingEmail
                    pbNoteType.Image = My.Resources.Email32
                    lblType.Text = "Email"
                    lblSubject.Visible = True
                    lblSubject.Text = "Subject : " & strSubject
                Case Tortenix.DataObject.Models.tblContactActivity.ContactActivityTypeEnum.OutgoingLetter, Tortenix.DataObject.Models.tblContactActivity.ContactActivityTypeEnum.IncomingLetter
                    pbNoteType.Image = My.Resources.Letter32
                    lblType.Text = "Letter"
                    lblSubject.Visible = False
                Case Tortenix.DataObject.Models.tblContactActivity.ContactActivityTypeEnum.OutgoingCall, Tortenix.DataObject.Models.tblContactActivity.ContactActivityTypeEnum.IncomingCall
                    pbNoteType.Image = My.Resources.Call32
                    lblType.Text = "Phone Call"
                    lblSubject.Visible = False
                Case Tortenix.DataObject.Models.tblContactActivity.ContactActivityTypeEnum.IncomingText, Tortenix.DataObject.Models.tblContactActivity.ContactActivityTypeEnum.OutgoingText
                    pbNoteType.Image = My.Resources.Text32
                    lblType.Text = "Text"
                    lblSubject.Visible = False
                ' Unlisted types keep the designer's icon and type label.
                Case Else
                    lblSubject.Visible = False
            End Select
        End If
        Me.Icon = Tortenix.CoreV4.StyleManager.Icon
        ' ShowDialog blocks, so by the time this method returns the closing handler has already
        ' run.
        Me.ShowDialog()

    End Sub
    ''' <summary>
    ''' The annotation box is left editable and labelled "Annotation", which is what the closing
    ''' handler checks before saving.
    ''' </summary>
    Public Overloads Sub DisplayAnnotation(ByVal Annotation As String, ByVal tblContactActivity As Tortenix.DataObject.Models.tblContactActivity)

        'Open and show the annotation of the selected contact activity.
        m_ContactActivity = tblContactActivity
        Me.Icon = Tortenix.CoreV4.StyleManager.Icon
        tcCorrespondence.Visible = False
        txtNotes.Text = Annotation
        txtNotes.ReadOnly = False
        lblType.Text = "Annotation"
        Me.ShowDialog()

    End Sub

    Private Sub btmOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btmOK.Click
        Me.Close()
    End Sub

    Private Sub frmCorrespondence_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Saving needs both the editable box and the "Annotation" label, so a new note opened
        ' through DisplayNotes is never written back.
        If txtNotes.ReadOnly = False Then
            If lblType.Text = "Annotation" Then
                m_ContactActivity.Annotation = txtNotes.Text
            End If
        End If
    End Sub
End Class
