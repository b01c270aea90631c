' Shows one contact's activity entries in a grid and lets the user add notes, edit annotations,
' attach files or clipboard data to entries, and open or save those attachments. Display loads and
' binds the entry list. The grid and ribbon handlers then change that same in-memory list, and
' UpdateContactActivity writes it back only when Modified has been set. Tool state is reached
' through m_RibbonTab, so BuildRibbon must run before row activation can enable or disable tools;
' until then AfterRowActivate throws inside its Try and the exception is ignored. Attachments load
' lazily: DisplayAttachmentsRequired queues ReadAttachments on a pool thread, which uses Invoke to
' call AttachmentsDisplayRequired on the UI thread, and that fills lvAttachments only if the entry
' is still active.
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.CoreV4.Common
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Infragistics.Win
Imports System.IO
Imports System.IO.IsolatedStorage
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.CoreV4.CoreFunctions
Imports Newtonsoft.Json

Partial Public Class TortenixContactActivity

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Contact whose entries are shown. Display sets it, and the NewNote tool stamps it onto each
    ''' new entry.
    ''' </summary>
    Private m_ContactID As Guid
    ''' <summary>
    ''' Supplied by the host through Display. It is called late-bound with DynamicInvoke, so its
    ''' parameter list is checked only when a right-click actually invokes it.
    ''' </summary>
    Private m_dShowPopupMenu As [Delegate]
    ''' <summary>
    ''' Set by BuildRibbon. Every tool lookup by key in this class goes through this tab's
    ''' Ribbon.ToolbarsManager, so this field is Nothing until BuildRibbon has run.
    ''' </summary>
    Private m_RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab

    Private UpdateInProgress As Boolean = False
    ''' <summary>
    ''' Display sets this to False. The Annotation edit, annotation dialog and NewNote paths set it
    ''' to True, and UpdateContactActivity calls the save only while it is True.
    ''' </summary>
    Private Modified As Boolean

    ''' <summary>
    ''' This is the same list instance that the grid is bound to and that UpdateContactActivity
    ''' sends to the save. Edits made through the grid and notes appended here therefore reach the
    ''' save without being copied.
    ''' </summary>
    Private m_tblContactActivityList As List(Of Tortenix.DataObject.Models.tblContactActivity)
    ''' <summary>
    ''' Passed into the UpdateContext built when saving. Display sets it from the host.
    ''' </summary>
    Private m_FunctionKey As String
    ' IDs of entries whose attachments are being read on a pool thread. Used only on the UI thread.
    Private m_LoadingAttachments As New System.Collections.Generic.HashSet(Of Guid)

    ''' <summary>
    ''' Raised after an annotation changes or a new note is added, so the host can react before
    ''' saving.
    ''' </summary>
    Public Event NoteAddedOrChanged()

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Dock = DockStyle.Fill

    End Sub

    ''' <summary>
    ''' Loads the entries for ContactID with a ContactActivity object that the Using block disposes,
    ''' then binds them, auto-sizes the rows and activates the first row. Activating that row fires
    ''' AfterRowActivate, which sets column editability and the attachment tools for it.
    ''' </summary>
    Public Sub Display(ByVal FunctionKey As String, ByVal ContactID As Guid, ByVal dShowPopupMenu As [Delegate])

        m_dShowPopupMenu = dShowPopupMenu
        m_FunctionKey = FunctionKey


        Using ca As New Tortenix.CoreV4.ContactActivity(Tortenix.CoreV4.Common.ConnectionKey)

            m_tblContactActivityList = ca.GetContactActivity(ContactID)

        End Using


        m_ContactID = ContactID
        Modified = False

        ' The grid is bound to the binding source's DataSource, which is the list itself and not
        ' the BindingSource. So BindingContext(dgContactActivity.DataSource) in
        ' UpdateContactActivity resolves to the currency manager for that list.
        bsContactActivity.DataSource = m_tblContactActivityList

        dgContactActivity.DataSource = bsContactActivity.DataSource

        ' Each row is sized to its content so multi-line notes show in full. The Expand tool and
        ' NewNote repeat this loop.
        For row As Integer = 0 To dgContactActivity.Rows.Count - 1
            dgContactActivity.Rows(row).PerformAutoSize()
        Next

        ' With an empty list there is no row to activate, so AfterRowActivate does not run and the
        ' tools keep whatever state they had.
        If dgContactActivity.Rows.Count > 0 Then
            dgContactActivity.Rows(0).Activated = True
        End If


    End Sub

    ''' <summary>
    ''' Commits any edit still in progress before checking Modified, so a half-typed annotation
    ''' counts toward the save. The whole list goes to UpdateContactActivity together with the
    ''' current user's ID and m_FunctionKey. Every normal path returns True; an exception from the
    ''' save reaches the caller unchanged.
    ''' </summary>
    Public Function UpdateContactActivity() As Boolean

        ' The currency manager's edit is ended first and then the grid's cell data is pushed. Both
        ' steps are needed for the value in an open editor cell to land on the list object before
        ' it is saved.
        BindingContext(dgContactActivity.DataSource).EndCurrentEdit()
        dgContactActivity.UpdateData()

        If Modified Then

            Dim uc As New UpdateContext(CurrenttblUser.UserID, m_FunctionKey)

            Using ca As New Tortenix.CoreV4.ContactActivity(Tortenix.CoreV4.Common.ConnectionKey)
                ca.UpdateContactActivity(uc, m_tblContactActivityList)

            End Using

        End If


        Return True
    End Function

    ''' <summary>
    ''' Only the Annotation column marks the list as modified here. Notes and DateStamp are editable
    ''' only on Added entries, and those come from NewNote, which already sets Modified.
    ''' </summary>
    Private Sub dgContactActivity_AfterCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles dgContactActivity.AfterCellUpdate

        If e.Cell.Column.Key = "Annotation" Then
            Modified = True
            RaiseEvent NoteAddedOrChanged()
        End If

    End Sub

    ''' <summary>
    ''' Entries whose change tracker reports Added get editable DateStamp and Notes columns and the
    ''' attach tools. All other entries are read-only and cannot take new attachments. Any exception
    ''' is caught and ignored, including one caused by a missing active row or by m_RibbonTab not
    ''' being set yet.
    ''' </summary>
    Private Sub dgContactActivity_AfterRowActivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgContactActivity.AfterRowActivate


        Try
            Dim tblContactActivity As tblContactActivity = dgContactActivity.ActiveRow.ListObject
            If tblContactActivity.ChangeTracker.State = Tortenix.DataObject.Models.ObjectState.Added Then
                dgContactActivity.DisplayLayout.Bands(0).Columns("DateStamp").CellActivation = Activation.AllowEdit
                dgContactActivity.DisplayLayout.Bands(0).Columns("Notes").CellActivation = Activation.AllowEdit

                m_RibbonTab.Ribbon.ToolbarsManager.Tools.Item("ContactActivity_AttachFile").SharedProps.Enabled = True
                m_RibbonTab.Ribbon.ToolbarsManager.Tools.Item("ContactActivity_AttachClipboard").SharedProps.Enabled = True

            Else

                dgContactActivity.DisplayLayout.Bands(0).Columns("DateStamp").CellActivation = Activation.NoEdit
                dgContactActivity.DisplayLayout.Bands(0).Columns("Notes").CellActivation = Activation.NoEdit
                m_RibbonTab.Ribbon.ToolbarsManager.Tools.Item("ContactActivity_AttachFile").SharedProps.Enabled = False
                m_RibbonTab.Ribbon.ToolbarsManager.Tools.Item("ContactActivity_AttachClipboard").SharedProps.Enabled = False

            End If

            ' Open and Remove start disabled for every newly activated entry.
            ' lvAttachments_ItemActivated enables them again once an attachment item is chosen.
            m_RibbonTab.Ribbon.ToolbarsManager.Tools.Item("ContactActivity_OpenAttachment").SharedProps.Enabled = False
            m_RibbonTab.Ribbon.ToolbarsManager.Tools.Item("ContactActivity_RemoveAttachment").SharedProps.Enabled = False
            ' The show/hide toggle is enabled only for entries flagged as having attachments.
            m_RibbonTab.Ribbon.ToolbarsManager.Tools.Item("ContactActivity_ShowAttachment").SharedProps.Enabled = tblContactActivity.Attachment

            ' The attachment panel is refreshed only while it is visible. When it is collapsed,
            ' the ShowAttachment tool reloads the list at the moment the panel is opened.
            If Not SplitContainer.Panel2Collapsed Then
                If Not tblContactActivity.Attachment Then
                    lvAttachments.Items.Clear()
                Else
                    DisplayAttachmentsRequired(tblContactActivity)
                End If
            End If


        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' An Annotation cell button opens the annotation dialog and writes its text back to the cell.
    ''' Any other cell button opens the entry's notes, using frmEmailContactActivity for the four
    ''' email types and frmContactActivity for every other type.
    ''' </summary>
    Private Sub dgContactActivity_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles dgContactActivity.ClickCellButton

        If e.Cell.Column.Key = "Annotation" Then
            ' Rows whose ContactActivityType cell holds 0 are refused with a message before any
            ' dialog opens.
            If e.Cell.Row.Cells("ContactActivityType").Value = 0 Then

                CoreFunctions.ShowMessage("Annotations cannot be added for debtors letters", "Annotation")
                Exit Sub
            End If
            Try
                Dim f As New frmContactActivity

                ' Pushes pending grid edits to the list object so the dialog receives its current
                ' Annotation.
                dgContactActivity.UpdateData()

                Dim tblContactActivity As tblContactActivity = e.Cell.Row.ListObject
                f.DisplayAnnotation(tblContactActivity.Annotation, tblContactActivity)
                e.Cell.Value = f.txtNotes.Text
                dgContactActivity.UpdateData()
            Catch ex As Exception
                CoreFunctions.ShowErrorMessage(ex.Message, "Annotation")
                Exit Sub
            End Try

            ' Modified is set and the event raised only when the dialog step above succeeds.
            Modified = True
            RaiseEvent NoteAddedOrChanged()
            Exit Sub

        End If



        ' For the non-annotation buttons, any exception from the dialogs is ignored and no message
        ' is shown.
        Try
            dgContactActivity.UpdateData()
            Dim tblContactActivity As tblContactActivity = e.Cell.Row.ListObject
            ' The four email types share one viewer, which receives the whole entry and copies
            ' nothing back to the cell.
            If tblContactActivity.ContactActivityType = tblContactActivity.ContactActivityTypeEnum.Email Or _
               tblContactActivity.ContactActivityType = tblContactActivity.ContactActivityTypeEnum.EmailReceived Or _
            tblContactActivity.ContactActivityType = tblContactActivity.ContactActivityTypeEnum.OutboundBulkEmail Or _
            tblContactActivity.ContactActivityType = tblContactActivity.ContactActivityTypeEnum.InboundBulkEmail Then

                Dim f As New frmEmailContactActivity
                f.DisplayNotes(tblContactActivity)

            Else
                Dim f As New frmContactActivity
                ' Added entries are opened with False as the second argument, and the dialog's
                ' txtPlain text is written back to the cell. Saved entries are opened with True,
                ' and nothing is copied back.
                If tblContactActivity.ChangeTracker.State = ObjectState.Added Then
                    f.DisplayNotes(tblContactActivity.Notes, False, tblContactActivity)

                    e.Cell.Value = f.txtPlain.Text

                Else
                    f.DisplayNotes(tblContactActivity.Notes, True, tblContactActivity)
                End If

            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Dispatches toolbar clicks by tool key. It returns True for each key it handles and False for
    ''' unknown keys, so the host can route those elsewhere. RemoveAttachment also returns False
    ''' when no attachment is selected.
    ''' </summary>
    Public Function RibbonToolClick(ByVal e As ToolClickEventArgs) As Object
        Select Case e.Tool.Key

            ' Builds a new Note entry. It gives the entry a new ID, lets the user type the text
            ' through frmContactActivity, stamps contact, time and current user, appends it to the
            ' shared list and rebinds the grid.
            Case "ContactActivity_NewNote"

                Dim n As New frmContactActivity

                dgContactActivity.UpdateData()

                Dim tblContactActivity As New tblContactActivity

                tblContactActivity.ContactActivityID = Guid.NewGuid

                ' The entry gets its ID before DisplayNotes, so the dialog works with an entry
                ' that already has its key. The Notes text is taken from n.txtNotes after the call
                ' returns.
                n.DisplayNotes("", False, tblContactActivity)

                tblContactActivity.Notes = n.txtNotes.Text

                tblContactActivity.ContactID = m_ContactID
                tblContactActivity.Recipient = Nothing
                tblContactActivity.DateStamp = Now
                tblContactActivity.UserID = CurrenttblUser.UserID
                ' The user name is first name, a space and last name. For example, "Ann" and "Lee"
                ' give "Ann Lee".
                tblContactActivity.UserName = CurrenttblUser.tblContact.FirstName & " " & CurrenttblUser.tblContact.LastName

                tblContactActivity.ContactActivityType = tblContactActivity.ContactActivityTypeEnum.Note


                ' Appending to the shared list is what makes the entry part of the next save.
                ' DataBind then refreshes the grid from that list.
                m_tblContactActivityList.Add(tblContactActivity)


                dgContactActivity.DataBind()
                dgContactActivity.UpdateData()
                RaiseEvent NoteAddedOrChanged()
                ' Set so the next UpdateContactActivity call saves the list, including the new
                ' entry.
                Modified = True

                ' This activates the first row in grid order. The new entry appears there only if
                ' the grid's sorting puts it first.
                dgContactActivity.Rows(0).Activated = True

                ' Rows are re-sized only while the Expand tool is in its expanded state, which its
                ' caption "Collapse Detail" records.
                If m_RibbonTab.Ribbon.ToolbarsManager.Tools.Item("ContactActivity_Expand").SharedProps.Caption = "Collapse Detail" Then

                    For row As Integer = 0 To dgContactActivity.Rows.Count - 1
                        dgContactActivity.Rows(row).PerformAutoSize()
                    Next

                End If

                dgContactActivity.ActiveRow = dgContactActivity.Rows(0)

                Return True

            Case "ContactActivity_Group"

                ' Toggles between the horizontal and group-by layouts. Any other view style
                ' switches to Horizontal.
                If dgContactActivity.DisplayLayout.ViewStyleBand = ViewStyleBand.Horizontal Then
                    dgContactActivity.DisplayLayout.ViewStyleBand = ViewStyleBand.OutlookGroupBy
                Else
                    dgContactActivity.DisplayLayout.ViewStyleBand = ViewStyleBand.Horizontal
                End If

                Return True

            ' Attaches one or more chosen files to the active entry. Each file is size-checked,
            ' read fully into memory, added to the entry's attachment collection and shown in
            ' lvAttachments with an icon.
            Case "ContactActivity_AttachFile"

                If dgContactActivity.ActiveRow IsNot Nothing Then

                    OpenFileDialog1.Multiselect = True
                    Dim Result As DialogResult = OpenFileDialog1.ShowDialog

                    If Result <> DialogResult.OK Then
                        Return True
                    End If

                    For Each FileName As String In OpenFileDialog1.FileNames

                        Try
                            'Open the file as a stream and read the data
                            Dim f As FileInfo

                            f = New FileInfo(FileName)
                            ' The division by 1024 is floating-point, so a file of exactly
                            ' 2,097,152 bytes gives 2048 and is accepted. One byte more gives
                            ' about 2048.001, and that file is skipped with a message.
                            If (f.Length / 1024) > 2048 Then
                                CoreFunctions.ShowErrorMessage("The attach file size can not be greater than 2 megabytes - File '" & FileName & "' has been skipped", "Upload Attachment")
                            Else

                                Dim tblContactActivityAttachment As New tblContactActivityAttachment
                                tblContactActivityAttachment.ContactActivityID = dgContactActivity.ActiveRow.ListObject.ContactActivityID

                                Dim s As FileStream
                                s = File.Open(FileName, FileMode.Open, FileAccess.Read)

                                Dim l As Long = s.Length
                                ' The upper bound l - 1 makes an array of exactly l bytes. For an
                                ' empty file the bound is -1, which gives an empty array.
                                Dim b(l - 1) As Byte

                                ' The whole file is requested in a single Read call into that
                                ' array.
                                s.Read(b, 0, l)
                                s.Close()

                                tblContactActivityAttachment.AttachmentName = Path.GetFileName(FileName)
                                ' File attachments are stored with type code 4. The clipboard
                                ' paths use 3 for images, 2 for audio and 0 for text.
                                tblContactActivityAttachment.AttachmentType = 4
                                tblContactActivityAttachment.Attachment = b

                                dgContactActivity.ActiveRow.ListObject.tblContactActivityAttachments.Add(tblContactActivityAttachment)

                                ' This flag decides whether the ShowAttachment tool is enabled and
                                ' whether AfterRowActivate clears the panel or loads the
                                ' attachments.
                                dgContactActivity.ActiveRow.ListObject.Attachment = True
                                dgContactActivity.UpdateData()

                                Dim itm As New UltraListViewItem
                                lvAttachments.Items.Add(itm)
                                itm.Value = tblContactActivityAttachment.AttachmentName
                                ' The Tag holds the attachment object itself. OpenAttachment and
                                ' the RemoveAttachment tool read it back from the selected item.
                                itm.Tag = tblContactActivityAttachment

                                ' The icon is chosen in this order: the icon associated with the
                                ' file name, then a fixed image by attachment type, then a PDF
                                ' image for a .pdf extension. Any other case leaves the item
                                ' without an image.
                                Dim icon As System.Drawing.Icon = Tortenix.CoreV4.CoreFunctions.FindAssocIcon(tblContactActivityAttachment.AttachmentName)
                                If icon IsNot Nothing Then
                                    itm.Appearance.Image = icon.ToBitmap
                                Else
                                    If tblContactActivityAttachment.AttachmentType = ContactActivityAttachmentTypeEnum.Image Then
                                        itm.Appearance.Image = My.Resources.Preferences32
                                    ElseIf tblContactActivityAttachment.AttachmentType = ContactActivityAttachmentTypeEnum.Audio Then
                                        itm.Appearance.Image = My.Resources.Alert32
                                    ElseIf tblContactActivityAttachment.AttachmentType = ContactActivityAttachmentTypeEnum.Text Then
                                        itm.Appearance.Image = My.Resources.Remission32

                                    Else
                                        Dim file_extn As String = Path.GetExtension(tblContactActivityAttachment.AttachmentName).ToLower
                                        Select Case file_extn
                                            Case ".pdf"
                                                itm.Appearance.Image = My.Resources.pdf32

                                        End Select

                                    End If

                                End If

                            End If

                        Catch ex As Exception
                            ' Each file has its own Catch, so one file that fails is reported and
                            ' the remaining selected files are still attached.
                            CoreFunctions.ShowMessage("Failed to attach " & FileName & " - " & ex.Message, "Attach File")
                        End Try

                    Next

                Else
                    CoreFunctions.ShowMessage("Please select a correspondence note to attach a file to", "Attach File")
                End If
                Return True

            ' Clipboard formats are checked in a fixed order: image, audio, text, file drop list.
            ' Only the first match is attached.
            Case "ContactActivity_AttachClipboard"

                If dgContactActivity.ActiveRow IsNot Nothing Then
                    If My.Computer.Clipboard.ContainsImage Then

                        Dim tblContactActivityAttachment As New tblContactActivityAttachment
                        tblContactActivityAttachment.ContactActivityID = dgContactActivity.ActiveRow.ListObject.ContactActivityID
                        tblContactActivityAttachment.AttachmentName = "Image"
                        tblContactActivityAttachment.AttachmentType = 3

                        Dim picOMat As System.Drawing.Image = My.Computer.Clipboard.GetImage
                        Dim ms As New IO.MemoryStream

                        ' The image is re-encoded as JPEG, so the 2 MB limit below applies to the
                        ' encoded bytes, not to the clipboard bitmap.
                        picOMat.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)

                        Dim b As Byte() = ms.ToArray
                        ' Both the stream and the image can be disposed at this point because
                        ' ToArray has already copied the bytes.
                        ms.Dispose()
                        picOMat.Dispose()

                        If (b.Length / 1024) > 2048 Then
                            CoreFunctions.ShowErrorMessage("The attach image size can not be greater than 2 megabytes", "Upload Attachment")

                        Else
                            tblContactActivityAttachment.Attachment = b

                            dgContactActivity.ActiveRow.ListObject.tblContactActivityAttachments.Add(tblContactActivityAttachment)

                            dgContactActivity.ActiveRow.ListObject.Attachment = True
                            dgContactActivity.UpdateData()

                            Dim itm As New UltraListViewItem
                            lvAttachments.Items.Add(itm)
                            itm.Value = tblContactActivityAttachment.AttachmentName
                            itm.Tag = tblContactActivityAttachment
                            itm.Appearance.Image = My.Resources.Preferences32
                        End If

                    ElseIf My.Computer.Clipboard.ContainsAudio Then

                        Dim tblContactActivityAttachment As New tblContactActivityAttachment
                        tblContactActivityAttachment.ContactActivityID = dgContactActivity.ActiveRow.ListObject.ContactActivityID
                        tblContactActivityAttachment.AttachmentName = "Audio"
                        tblContactActivityAttachment.AttachmentType = 2
                        ' GetStreamAsByteArray reads the audio stream in one call and closes it.
                        tblContactActivityAttachment.Attachment = GetStreamAsByteArray(My.Computer.Clipboard.GetAudioStream)
                        If (tblContactActivityAttachment.Attachment.Length / 1024) > 2048 Then
                            CoreFunctions.ShowErrorMessage("The attach audio size can not be greater than 2 megabytes", "Upload Attachment")
                        Else
                            dgContactActivity.ActiveRow.ListObject.tblContactActivityAttachments.Add(tblContactActivityAttachment)

                            dgContactActivity.ActiveRow.ListObject.Attachment = True
                            dgContactActivity.UpdateData()

                            Dim itm As New UltraListViewItem
                            lvAttachments.Items.Add(itm)
                            itm.Value = tblContactActivityAttachment.AttachmentName
                            itm.Tag = tblContactActivityAttachment

                            itm.Appearance.Image = My.Resources.Alert32
                        End If

                    ElseIf My.Computer.Clipboard.ContainsText Then

                        Dim tblContactActivityAttachment As New tblContactActivityAttachment
                        tblContactActivityAttachment.ContactActivityID = dgContactActivity.ActiveRow.ListObject.ContactActivityID
                        tblContactActivityAttachment.AttachmentName = "Text"
                        tblContactActivityAttachment.AttachmentType = 0
                        ' ASCIIEncoding replaces every character outside 7-bit ASCII with "?", so
                        ' accented or non-Latin text is stored with those characters replaced.
                        Dim ascii As New System.Text.ASCIIEncoding
                        tblContactActivityAttachment.Attachment = ascii.GetBytes(My.Computer.Clipboard.GetText)
                        If (tblContactActivityAttachment.Attachment.Length / 1024) > 2048 Then
                            CoreFunctions.ShowErrorMessage("The attach text size can not be greater than 2 megabytes", "Upload Attachment")
                        Else

                            dgContactActivity.ActiveRow.ListObject.tblContactActivityAttachments.Add(tblContactActivityAttachment)

                            dgContactActivity.ActiveRow.ListObject.Attachment = True
                            dgContactActivity.UpdateData()

                            Dim itm As New UltraListViewItem
                            lvAttachments.Items.Add(itm)
                            itm.Value = tblContactActivityAttachment.AttachmentName
                            itm.Tag = tblContactActivityAttachment
                            itm.Appearance.Image = My.Resources.Remission32
                        End If

                    ElseIf My.Computer.Clipboard.ContainsFileDropList Then
                        ' Files copied in a file manager are handled the same way as the
                        ' AttachFile tool: the same size limit and type code, with one Catch per
                        ' file.
                        For Each FileName As String In My.Computer.Clipboard.GetFileDropList
                            Try
                                'Open the file as a stream and read the data
                                Dim f As FileInfo

                                f = New FileInfo(FileName)
                                If (f.Length / 1024) > 2048 Then
                                    CoreFunctions.ShowErrorMessage("The attach file size can not be greater than 2 megabytes - File '" & FileName & "' has been skipped", "Upload Attachment")
                                Else

                                    Dim tblContactActivityAttachment As New tblContactActivityAttachment
                                    tblContactActivityAttachment.ContactActivityID = dgContactActivity.ActiveRow.ListObject.ContactActivityID

                                    Dim s As FileStream
                                    s = File.Open(FileName, FileMode.Open, FileAccess.Read)

                                    Dim l As Long = s.Length
                                    Dim b(l - 1) As Byte

                                    s.Read(b, 0, l)
                                    s.Close()

                                    tblContactActivityAttachment.AttachmentName = Path.GetFileName(FileName)
                                    tblContactActivityAttachment.AttachmentType = 4
                                    tblContactActivityAttachment.Attachment = b

                                    dgContactActivity.ActiveRow.ListObject.tblContactActivityAttachments.Add(tblContactActivityAttachment)

                                    dgContactActivity.ActiveRow.ListObject.Attachment = True
                                    dgContactActivity.UpdateData()

                                    Dim itm As New UltraListViewItem
                                    lvAttachments.Items.Add(itm)
                                    itm.Value = tblContactActivityAttachment.AttachmentName
                                    itm.Tag = tblContactActivityAttachment

                                    Dim icon As System.Drawing.Icon = Tortenix.CoreV4.CoreFunctions.FindAssocIcon(tblContactActivityAttachment.AttachmentName)
                                    If icon IsNot Nothing Then
                                        itm.Appearance.Image = icon.ToBitmap
                                    Else
                                        If tblContactActivityAttachment.AttachmentType = ContactActivityAttachmentTypeEnum.Image Then
                                            itm.Appearance.Image = My.Resources.Preferences32
                                        ElseIf tblContactActivityAttachment.AttachmentType = ContactActivityAttachmentTypeEnum.Audio Then
                                            itm.Appearance.Image = My.Resources.Alert32
                                        ElseIf tblContactActivityAttachment.AttachmentType = ContactActivityAttachmentTypeEnum.Text Then
                                            itm.Appearance.Image = My.Resources.Remission32

                                        Else
                                            Dim file_extn As String = Path.GetExtension(tblContactActivityAttachment.AttachmentName).ToLower
                                            Select Case file_extn
                                                Case ".pdf"
                                                    itm.Appearance.Image = My.Resources.pdf32

                                            End Select

                                        End If

                                    End If

                                End If

                            Catch ex As Exception
                                CoreFunctions.ShowMessage("Failed to attach " & FileName & " - " & ex.Message, "Attach File")
                            End Try

                        Next
                    Else
                        CoreFunctions.ShowMessage("The data currently held in your clipboard can not be attached", "Attach Clipboard")
                    End If
                Else
                    CoreFunctions.ShowMessage("Please select a correspondence note to attach data to.", "Attach Clipboard")
                End If

                Return True

            Case "ContactActivity_ShowAttachment"

                ' Toggles the attachment panel and sets the button caption to the action that the
                ' next click will perform.
                SplitContainer.Panel2Collapsed = Not SplitContainer.Panel2Collapsed

                If SplitContainer.Panel2Collapsed Then
                    m_RibbonTab.Ribbon.ToolbarsManager.Tools.Item("ContactActivity_ShowAttachment").SharedProps.Caption = "Show Attachments"

                Else
                    m_RibbonTab.Ribbon.ToolbarsManager.Tools.Item("ContactActivity_ShowAttachment").SharedProps.Caption = "Hide Attachments"
                    ' When the panel opens, the list is rebuilt for the active entry, because it
                    ' was not kept current while collapsed.
                    lvAttachments.Items.Clear()

                    If dgContactActivity.ActiveRow IsNot Nothing Then

                        Dim tblContactActivity As tblContactActivity = dgContactActivity.ActiveRow.ListObject

                        If Not tblContactActivity.Attachment Then
                            lvAttachments.Items.Clear()
                        Else
                            DisplayAttachmentsRequired(tblContactActivity)
                        End If
                    End If

                End If
                Return True

            Case "ContactActivity_OpenAttachment"

                If lvAttachments.ActiveItem IsNot Nothing Then
                    OpenAttachment(lvAttachments.ActiveItem)
                Else
                    CoreFunctions.ShowMessage("Please select an attachment to open.", "Show Attachment")
                End If
                Return True

            ' Removes the selected attachment from the list view and marks its object as deleted.
            ' The object stays in the entry's collection until the next save.
            Case "ContactActivity_RemoveAttachment"

                Dim itm As UltraListViewItem = lvAttachments.ActiveItem

                If itm Is Nothing Then
                    CoreFunctions.ShowMessage("Please select an attachment to remove.", "Remove Attachment")
                    Return False
                End If

                Dim tblContactActivityAttachment As tblContactActivityAttachment = itm.Tag

                lvAttachments.Items.Remove(itm)

                ' The count is read before MarkAsDeleted. When the entry held exactly one
                ' attachment, its Attachment flag is cleared and the Open and Remove tools are
                ' disabled.
                If dgContactActivity.ActiveRow.ListObject.tblContactActivityAttachments.Count = 1 Then

                    dgContactActivity.ActiveRow.ListObject.Attachment = False

                    m_RibbonTab.Ribbon.ToolbarsManager.Tools.Item("ContactActivity_OpenAttachment").SharedProps.Enabled = False
                    m_RibbonTab.Ribbon.ToolbarsManager.Tools.Item("ContactActivity_RemoveAttachment").SharedProps.Enabled = False

                End If

                tblContactActivityAttachment.MarkAsDeleted()
                dgContactActivity.UpdateData()

                Return True


            Case "ContactActivity_Expand"

                ' The caption records the state. "Expand Detail" auto-sizes every row and switches
                ' the caption, and the other state resets every row to the layout's default
                ' height.
                If e.Tool.SharedProps.Caption = "Expand Detail" Then

                    For row As Integer = 0 To dgContactActivity.Rows.Count - 1
                        dgContactActivity.Rows(row).PerformAutoSize()
                    Next

                    e.Tool.SharedProps.Caption = "Collapse Detail"
                Else

                    For row As Integer = 0 To dgContactActivity.Rows.Count - 1
                        dgContactActivity.Rows(row).Height = dgContactActivity.DisplayLayout.Override.DefaultRowHeight
                    Next

                    e.Tool.SharedProps.Caption = "Expand Detail"
                End If


                Return True


            Case Else
                Return False
        End Select

    End Function

    ''' <summary>
    ''' The length is converted with Convert.ToInt32, which throws OverflowException for streams
    ''' longer than Int32.MaxValue bytes. For example, a 10-byte stream gives an array with bounds 0
    ''' to 9.
    ''' </summary>
    Private Function GetStreamAsByteArray(ByVal stream As System.IO.Stream) As Byte()

        Dim streamLength As Integer = Convert.ToInt32(stream.Length)

        Dim fileData As Byte() = New Byte(streamLength - 1) {}

        ' Read the file into a byte array

        stream.Read(fileData, 0, streamLength)

        ' The stream passed in is closed here, so the caller must not use it afterwards.
        stream.Close()

        Return fileData

    End Function

    ''' <summary>
    ''' Passes the "ContactActivity_" prefix, the host tab and this control's tbManager to
    ''' CoreFunctions.MergeRibbon. It then keeps the tab, which every later tool lookup depends on.
    ''' </summary>
    Public Sub BuildRibbon(ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)
        CoreFunctions.MergeRibbon("ContactActivity_", RibbonTab, tbManager, 0)
        m_RibbonTab = RibbonTab
    End Sub


    ''' <summary>
    ''' Fills the unbound Display and Icon cells for each row from the entry's type. Email types get
    ''' a short intro line; all other types show Notes unchanged.
    ''' </summary>
    Private Sub dgContactActivity_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles dgContactActivity.InitializeRow

        Dim tblContactActivity As tblContactActivity = e.Row.ListObject

        Select Case CType(tblContactActivity.ContactActivityType, tblContactActivity.ContactActivityTypeEnum)
            Case tblContactActivity.ContactActivityTypeEnum.EmailReceived, _
                 tblContactActivity.ContactActivityTypeEnum.Email, _
            tblContactActivity.ContactActivityTypeEnum.OutboundBulkEmail, _
            tblContactActivity.ContactActivityTypeEnum.InboundBulkEmail

                Dim Intro As String = ""
                Dim Heading As String = ""

                ' Display is derived from the raw Notes text, which may hold RTF, HTML or plain
                ' text.
                Dim SourceText As String = tblContactActivity.Notes

                ' InStr is 1-based and returns 0 when the text is not found. The doctype is
                ' searched in lower-cased text, so its match ignores case, while the RTF marker
                ' and the newline are matched exactly.
                Dim RtfPos As Integer = InStr(1, SourceText, "{\rtf", CompareMethod.Binary)
                Dim HtmlPos As Integer = InStr(1, SourceText.ToLower, "<!doctype html", CompareMethod.Binary)
                Dim CrPos As Integer = InStr(1, SourceText, Environment.NewLine, CompareMethod.Binary)

                ' Entries older than a fixed cutoff date take their intro from character 10 up to
                ' the first RTF marker, HTML doctype or newline, tried in that order. Newer
                ' entries show the Subject for HTML bodies and otherwise the first line from
                ' character 10.
                If tblContactActivity.DateStamp < CDate("31-Jul-2014") Then
                    If RtfPos <> 0 Then
                        ' Mid starts at character 10, skipping the first 9 characters, and stops
                        ' before the marker. For example, RtfPos = 40 returns characters 10 to 39.
                        Intro = Mid(SourceText, 10, Math.Max(0, RtfPos - 10))

                    ElseIf HtmlPos <> 0 Then
                        Intro = Mid(SourceText, 10, Math.Max(0, HtmlPos - 10))
                    ElseIf CrPos = 0 Then
                        Intro = Mid(SourceText, 10)
                    Else
                        ' Math.Max stops the length from going negative when the marker lies
                        ' within the first 9 characters. For example, CrPos = 3 gives length 0 and
                        ' an empty intro.
                        Intro = Mid(SourceText, 10, Math.Max(0, CrPos - 10))
                    End If

                Else

                    If HtmlPos <> 0 Then
                        ' Newer HTML bodies are not cut from the text; the entry's Subject is
                        ' shown instead.
                        Intro = tblContactActivity.Subject

                    Else

                        If CrPos = 0 Then
                            Intro = Mid(SourceText, 10)
                        Else
                            ' For example, Notes "ABCDEFGHIHello" followed by a newline gives
                            ' CrPos = 15, and Mid(SourceText, 10, 5) returns "Hello".
                            Intro = Mid(SourceText, 10, Math.Max(0, CrPos - 10))
                        End If

                    End If

                End If

                e.Row.Cells("Display").Value = Intro

        Case Else
                e.Row.Cells("Display").Value = tblContactActivity.Notes

        End Select

        ' Email types, the Note/Subject/Letter group, telephone types and SMS types each get their
        ' own icon. Any type not listed gets the edit icon.
        Select Case CType(tblContactActivity.ContactActivityType, tblContactActivity.ContactActivityTypeEnum)
            Case tblContactActivity.ContactActivityTypeEnum.EmailReceived, _
            tblContactActivity.ContactActivityTypeEnum.Email, _
            tblContactActivity.ContactActivityTypeEnum.InboundBulkEmail, _
            tblContactActivity.ContactActivityTypeEnum.OutboundBulkEmail
                e.Row.Cells("Icon").Value = My.Resources.Email16

            Case tblContactActivity.ContactActivityTypeEnum.Note, _
            tblContactActivity.ContactActivityTypeEnum.Subject, _
            tblContactActivity.ContactActivityTypeEnum.Letter
                e.Row.Cells("Icon").Value = My.Resources.Letter32

            Case tblContactActivity.ContactActivityTypeEnum.Telephone, _
            tblContactActivity.ContactActivityTypeEnum.TelephoneReceived
                e.Row.Cells("Icon").Value = My.Resources.Call16

            Case tblContactActivity.ContactActivityTypeEnum.SMS, _
            tblContactActivity.ContactActivityTypeEnum.SMSReceived
                e.Row.Cells("Icon").Value = My.Resources.Text16

            Case Else
                e.Row.Cells("Icon").Value = My.Resources.Edit16
        End Select

        ' The row's pending update is cancelled after the computed cells are filled.
        e.Row.CancelUpdate()

    End Sub

    ''' <summary>
    ''' On a right-click, the row under the pointer is activated so the popup menu acts on that row.
    ''' The host delegate is then invoked with the menu key even if the click was on a part of the
    ''' grid that is not a row.
    ''' </summary>
    Private Sub dgContactActivity_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgContactActivity.MouseClick

        If e.Button = System.Windows.Forms.MouseButtons.Right Then

            ' Hit-tests in grid coordinates. No element found means the click missed the grid's
            ' layout, and no menu is shown.
            Dim clickedElement As Infragistics.Win.UIElement = Me.dgContactActivity.DisplayLayout.UIElement.ElementFromPoint(New Point(e.X, e.Y))

            If clickedElement Is Nothing Then
                Return
            End If

            Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow = DirectCast(clickedElement.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow)), Infragistics.Win.UltraWinGrid.UltraGridRow)

            If Not row Is Nothing Then
                row.Activate()
            End If

            m_dShowPopupMenu.DynamicInvoke("ContactActivity_PopupMenuContactActivity")

        End If
    End Sub

    ''' <summary>
    ''' Activating any item enables Open, including the "Reading Attachments" placeholder, whose
    ''' Nothing tag makes OpenAttachment return at once. Remove is enabled only for Added entries.
    ''' </summary>
    Private Sub lvAttachments_ItemActivated(sender As Object, e As ItemActivatedEventArgs) Handles lvAttachments.ItemActivated

        If lvAttachments.Items.Count = 0 Then Exit Sub

        m_RibbonTab.Ribbon.ToolbarsManager.Tools.Item("ContactActivity_OpenAttachment").SharedProps.Enabled = True

        Dim tblContactActivity As tblContactActivity = dgContactActivity.ActiveRow.ListObject

        If tblContactActivity.ChangeTracker.State = Tortenix.DataObject.Models.ObjectState.Added Then
            m_RibbonTab.Ribbon.ToolbarsManager.Tools.Item("ContactActivity_RemoveAttachment").SharedProps.Enabled = True
        End If

    End Sub

    Private Sub lvAttachments_ItemDoubleClick(sender As Object, e As ItemDoubleClickEventArgs) Handles lvAttachments.ItemDoubleClick
        OpenAttachment(e.Item)
    End Sub

    ''' <summary>
    ''' Resolves the bytes, type and name of the chosen attachment, taking them from the shared
    ''' attachment when one is linked. Non-Document types and viewable Document extensions go to
    ''' frmAttachmentView. Office and PDF files are opened from a temporary copy, and every other
    ''' extension drops through to a Save dialog.
    ''' </summary>
    Private Sub OpenAttachment(itm As UltraListViewItem)

        If itm.Tag Is Nothing Then Exit Sub

        Dim tblContactActivityAttachment As tblContactActivityAttachment = itm.Tag

        Dim i As Byte()
        Dim AttachmentType As Byte
        Dim AttachmentName As String

        Dim Compress As New CompressStream

        ' Shared attachment data is always decompressed. The attachment's own data is decompressed
        ' only when isZipped is set, and otherwise used as raw bytes.
        If tblContactActivityAttachment.tblContactActivitySharedAttachment IsNot Nothing Then
            i = Compress.Decompress(tblContactActivityAttachment.tblContactActivitySharedAttachment.AttachmentZippedImage)
            AttachmentType = tblContactActivityAttachment.tblContactActivitySharedAttachment.AttachmentType
            AttachmentName = tblContactActivityAttachment.tblContactActivitySharedAttachment.AttachmentName
        Else
            If tblContactActivityAttachment.isZipped Then
                i = Compress.Decompress(tblContactActivityAttachment.ZippedImage)
            Else
                i = tblContactActivityAttachment.Attachment
            End If

            AttachmentType = tblContactActivityAttachment.AttachmentType
            AttachmentName = tblContactActivityAttachment.AttachmentName
        End If


        ' Only Document-type attachments reach the extension check below.
        If AttachmentType <> ContactActivityAttachmentTypeEnum.Document Then
            Dim v As New frmAttachmentView
            v.Display(AttachmentType, AttachmentName, i)
        Else

            Dim file_extn As String = Path.GetExtension(AttachmentName).ToLower
            Select Case file_extn
                Case ".jpeg", ".jpg", ".bmp", ".png", ".gif", ".xml", ".txt", ".log", ".sql"

                    Dim v As New frmAttachmentView
                    v.Display(AttachmentType, AttachmentName, i)

                    Return

                Case ".doc", ".docx", ".xls", ".xlsx", ".pdf"

                    Try
                        Using FileAttach As New MemoryStream(i)
                            Dim ExternalFileName As String = AttachmentName

                            ' Colons and asterisks are not allowed in Windows file names, so each
                            ' is replaced with "_". For example, "a:b*.pdf" becomes "a_b_.pdf".
                            If AttachmentName.Contains(":") Then
                                ExternalFileName = AttachmentName.Replace(":", "_")
                            End If

                            If AttachmentName.Contains("*") Then
                                ExternalFileName = ExternalFileName.Replace("*", "_")
                            End If

                            ' GetFileName strips any directory part, so the copy is written
                            ' directly in the temp folder.
                            ExternalFileName = Path.GetFileName(ExternalFileName)

                            ' FileMode.Create overwrites an earlier copy with the same name. If
                            ' that copy is still open elsewhere, the write fails and the outer
                            ' general Catch shows the "already open" message.
                            Dim tempFilePath As String = Path.Combine(Path.GetTempPath, ExternalFileName)

                            Using fs As New FileStream(tempFilePath, FileMode.Create, FileAccess.Write)


                                ' The MemoryStream was just created at position 0, so one Read of
                                ' its full length copies every byte.
                                Dim l As Long = FileAttach.Length
                                Dim byt(l - 1) As Byte

                                FileAttach.Read(byt, 0, l)

                                fs.Write(byt, 0, byt.Length)

                                FileAttach.Close()

                            End Using

                            Try
                                Dim objectBrowser As System.Windows.Forms.WebBrowser = New System.Windows.Forms.WebBrowser

                                ' The second argument asks for a new window, so the document opens
                                ' outside this control. The WebBrowser instance is never placed on
                                ' a form.
                                objectBrowser.Navigate(tempFilePath, True)

                            Catch ex As Exception
                                CoreFunctions.ShowErrorMessage("This Document cannot be shown with your current Browser.  This may be due to some form of incompatibility, we recommend the use of Internet Explorer 10.  The problem may also be caused by a scheduled system update.  Try restarting your system and repeat this action.", "Display Attachment")
                            Finally
                                FileAttach.Close()
                            End Try

                        End Using


                    Catch ex As NotSupportedException
                        ' FileStream throws NotSupportedException for path forms it cannot handle,
                        ' such as a colon in the middle of the path.
                        CoreFunctions.ShowMessage("The filename or temporary location is invalid or unavailable. Please try again", "Open Attachment")
                        Return

                    Catch ex As Exception
                        CoreFunctions.ShowMessage("The attachment cannot be accessed at the moment.  Please check that you do not already have the attachment open", "Open Attachment")
                        Return
                    End Try

                    Return

            End Select

        End If

        ' Reached for Document attachments whose extension is in neither list. The user picks
        ' where to save the decoded bytes.
        Dim f As New SaveFileDialog
        f.Title = "Save Attachment"
        f.FileName = Path.GetFileNameWithoutExtension(AttachmentName)
        f.AddExtension = True

        ' The filter is built from the attachment's own extension. For example, "report.csv" gives
        ' the filter "*.csv|*.csv" and the default name "report".
        f.Filter = "*" & Path.GetExtension(AttachmentName) & "|*" & Path.GetExtension(AttachmentName)

        Dim Result As DialogResult = f.ShowDialog

        If Result <> DialogResult.OK Then
            Exit Sub
        End If

        Dim s As FileStream = Nothing

        Try

            ' FileMode.Create replaces an existing file at the chosen path. Calling Close again in
            ' Finally after a successful write has no further effect.
            s = File.Open(f.FileName, FileMode.Create, FileAccess.Write)

            Dim l As Long = i.Length

            s.Write(i, 0, l)
            s.Flush()
            s.Close()


        Catch ex As Exception
            CoreFunctions.ShowErrorMessage("The attachment could not be saved - " & ex.Message, "Save Attachment")
        Finally
            If Not s Is Nothing Then
                s.Close()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' The parameter is typed Object, so the members used here are resolved late-bound at run time.
    ''' An entry whose attachments are already being read, or whose collection is empty, gets a
    ''' placeholder item and a background fetch; otherwise its attachments are listed at once.
    ''' </summary>
    Private Sub DisplayAttachmentsRequired(ByVal tblContactActivity As Object)

        If m_LoadingAttachments.Contains(tblContactActivity.ContactActivityID) OrElse tblContactActivity.tblContactActivityAttachments.Count = 0 Then

            Dim itm As New Infragistics.Win.UltraWinListView.UltraListViewItem

            lvAttachments.Items.Clear()
            lvAttachments.Items.Add(itm)

            itm.Value = "Reading Attachments Please Wait"
            itm.Tag = Nothing
            itm.Appearance.Image = My.Resources.Restore32

            ' HashSet.Add returns False for an ID that is already present, so at most one fetch
            ' per entry runs at a time. Repeated activations only redraw the placeholder.
            If m_LoadingAttachments.Add(tblContactActivity.ContactActivityID) Then
                Threading.ThreadPool.QueueUserWorkItem(AddressOf ReadAttachments, tblContactActivity)
            End If

        Else
            DisplayAttachments(tblContactActivity)

        End If

    End Sub
    Private Delegate Sub dAttachmentsDisplayRequired(ByVal ContactActivityID As Guid)
    ''' <summary>
    ''' Used to marshal completion of a fetch back to the UI thread with the entry's ID.
    ''' </summary>
    Private Delegate Sub dAttachmentsReadComplete(ByVal ContactActivityID As Guid)

    ''' <summary>
    ''' Runs on a pool thread and fills the entry's attachment collection through the
    ''' ContactActivity service. Any fetch error is ignored, and the UI callback still runs.
    ''' </summary>
    Private Sub ReadAttachments(ByVal tblContactActivity As tblContactActivity)

        Try
            Using ca As New Tortenix.CoreV4.ContactActivity(Tortenix.CoreV4.Common.ConnectionKey)
                ca.GetContactActivityAttachments(tblContactActivity)
            End Using
        Catch ex As Exception
        End Try

        Dim o(0) As Object

        o(0) = tblContactActivity.ContactActivityID

        Try
            ' Invoke blocks until AttachmentsDisplayRequired finishes on the UI thread. An
            ' exception from Invoke, for example after the control is disposed, is ignored.
            Me.Invoke(New dAttachmentsReadComplete(AddressOf AttachmentsDisplayRequired), o)
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Runs on the UI thread. The ID is removed from the loading set first, so a later activation
    ''' can request the same entry again.
    ''' </summary>
    Private Sub AttachmentsDisplayRequired(ByVal ContactActivityID As Guid)

        m_LoadingAttachments.Remove(ContactActivityID)

        Try
            If Not SplitContainer.Panel2Collapsed Then

                Dim tblContactActivity As tblContactActivity = dgContactActivity.ActiveRow.ListObject

                ' A fetch that completes after the user moved to another row does not overwrite
                ' the list shown for the new active row.
                If tblContactActivity.ContactActivityID = ContactActivityID Then
                    DisplayAttachments(tblContactActivity)
                End If

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds lvAttachments from the entry's collection. Name and type come from the shared
    ''' attachment when one is linked, while the Tag keeps the entry's own attachment object for
    ''' OpenAttachment.
    ''' </summary>
    Private Sub DisplayAttachments(ByVal tblContactActivity As tblContactActivity)

        lvAttachments.Items.Clear()

        For Each tblContactActivityAttachment As tblContactActivityAttachment In tblContactActivity.tblContactActivityAttachments

            Dim itm As New UltraListViewItem
            lvAttachments.Items.Add(itm)
            Dim AttachmentName As String
            Dim AttachmentType As Byte

            If tblContactActivityAttachment.tblContactActivitySharedAttachment Is Nothing Then
                AttachmentName = tblContactActivityAttachment.AttachmentName
                AttachmentType = tblContactActivityAttachment.AttachmentType
            Else
                AttachmentName = tblContactActivityAttachment.tblContactActivitySharedAttachment.AttachmentName
                AttachmentType = tblContactActivityAttachment.tblContactActivitySharedAttachment.AttachmentType
            End If


            itm.Value = AttachmentName
            itm.Tag = tblContactActivityAttachment

            Dim file_extn As String = Path.GetExtension(AttachmentName).ToLower

            ' This lookup passes only the extension, while the attach paths pass the full file
            ' name. After that, the fallback images follow the same order as in the attach paths.
            Dim icon As System.Drawing.Icon = Tortenix.CoreV4.CoreFunctions.FindAssocIcon(file_extn)

            If icon IsNot Nothing Then
                itm.Appearance.Image = icon.ToBitmap
            Else
                If AttachmentType = ContactActivityAttachmentTypeEnum.Image Then
                    itm.Appearance.Image = My.Resources.Preferences32
                ElseIf AttachmentType = ContactActivityAttachmentTypeEnum.Audio Then
                    itm.Appearance.Image = My.Resources.Alert32
                ElseIf AttachmentType = ContactActivityAttachmentTypeEnum.Text Then
                    itm.Appearance.Image = My.Resources.Remission32

                Else

                    Select Case file_extn
                        Case ".pdf"
                            itm.Appearance.Image = My.Resources.pdf32

                    End Select

                End If
            End If

        Next

    End Sub


#End Region


End Class
