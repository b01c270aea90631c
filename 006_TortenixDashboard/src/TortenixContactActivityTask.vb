' Shows and edits the activity notes of one contact in the grid dgContactActivity, with their
' attachments listed in lvAttachments. Display loads the contact's records through ContactActivity
' into m_tblContactActivityList, marks each one Unchanged and binds that same list to the grid.
' Grid events and the ribbon tool keys routed through RibbonToolClick then add notes, edit notes
' and annotations, and attach files, clipboard data or dropped files to the active row's record.
' Edits set the shared Modified flag and raise NoteAddedOrChanged. UpdateContactActivity sends the
' whole list back when Modified is set, then calls Display again to reload. BuildRibbon must run
' before any handler that enables tools, and Display must run before RibbonToolClick, because both
' depend on m_RibbonTab, the list and the contact id.
Imports System.Drawing.Imaging
Imports System.Text
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Public Class TortenixContactActivityTask
    ''' <summary>
    ''' Contact whose activity is shown. Display sets it, the reload after a save reuses it, and
    ''' each new note is stamped with it.
    ''' </summary>
    Private m_ContactID As Guid
    ''' <summary>
    ''' Caller-supplied delegate that opens the popup menu. It is invoked late-bound with a single
    ''' menu-key argument on right-click, so its signature must accept one value.
    ''' </summary>
    Private m_dShowPopupMenu As [Delegate]
    ''' <summary>
    ''' Set only by BuildRibbon. Row activation, the attachment list and several tool cases look up
    ''' tools through it, so those paths depend on BuildRibbon having run first.
    ''' </summary>
    Private m_RibbonTab As RibbonTab
    Private UpdateInProgress As Boolean = False
    ''' <summary>
    ''' True once a note, annotation or new note has changed the list since the last Display.
    ''' UpdateContactActivity saves only when it is set, and Display resets it.
    ''' </summary>
    Private Modified As Boolean
    ''' <summary>
    ''' The same list object serves as the grid's data source, so records added here appear after
    ''' DataBind. The clipboard and remove paths index it by ActiveRow.ListIndex, which assumes that
    ''' grid list positions match positions in this list.
    ''' </summary>
    Private m_tblContactActivityList As List(Of tblContactActivity)
    ''' <summary>
    ''' Kept from Display so that the save can pass it into UpdateContext and the reload after a
    ''' save can reuse it.
    ''' </summary>
    Private m_FunctionKey As String

    ''' <summary>
    ''' Raised after an annotation edit, a note dialog or a new note, so the hosting screen can
    ''' react to unsaved changes.
    ''' </summary>
    Public Event NoteAddedOrChanged()

    ''' <summary>
    ''' Must run before the other members are used. It stores the popup delegate and function key,
    ''' fetches the contact's records in a Using block, and resets Modified. It also marks every
    ''' record Unchanged, which makes loaded notes read-only in AfterRowActivate, because only Added
    ''' records are made editable there.
    ''' </summary>
    Public Sub Display(ByVal FunctionKey As String, ByVal ContactID As Guid, ByVal dShowPopupMenu As [Delegate])
        m_dShowPopupMenu = dShowPopupMenu
        m_FunctionKey = FunctionKey
        Using CA As New ContactActivity(ConnectionKey)
            m_tblContactActivityList = CA.GetContactActivity(ContactID)
        End Using

        m_ContactID = ContactID
        Modified = False

        ' This reset must come after loading. AfterRowActivate and lvAttachments_ItemActivated
        ' grant editing and removal only to Added records, so a loaded record must not keep any
        ' other state.
        For Each Task In m_tblContactActivityList
            Task.ChangeTracker.State = ObjectState.Unchanged
        Next

        ' The grid is bound to the list held by the binding source, not to the binding source
        ' itself. The list is therefore the single store that every later handler reads and
        ' changes.
        bsContactActivity.DataSource = m_tblContactActivityList
        dgContactActivity.DataSource = bsContactActivity.DataSource

        'update grid rows to show all data
        For i As Integer = 0 To dgContactActivity.Rows.Count - 1
            dgContactActivity.Rows(i).PerformAutoSize()
        Next

    End Sub
    ''' <summary>
    ''' Commits any cell still in edit mode into its bound record before checking Modified. Without
    ''' EndCurrentEdit and UpdateData, an annotation still being typed would neither reach the list
    ''' nor fire AfterCellUpdate, and the save could be skipped. Every path that returns gives True;
    ''' an exception from the save call propagates to the caller.
    ''' </summary>
    Public Function UpdateContactActivity() As Boolean
        BindingContext(dgContactActivity.DataSource).EndCurrentEdit()
        dgContactActivity.UpdateData()

        If Modified = True Then
            ' The update context combines the current user's ID with the function key given to
            ' Display.
            Dim UpdateContext = New DataObject.UpdateContext(CurrenttblUser.UserID, m_FunctionKey)

            Using CA As New ContactActivity(ConnectionKey)
                CA.UpdateContactActivity(UpdateContext, m_tblContactActivityList)
            End Using
            ' Reloading from the store replaces the list, marks every record Unchanged again and
            ' clears Modified. Rows saved as new notes therefore become read-only after a save.
            Display(m_FunctionKey, m_ContactID, m_dShowPopupMenu)
        End If
        Return True

    End Function
    ''' <summary>
    ''' Only the Annotation column sets Modified here. Edits made inline in other columns, such as
    ''' DateStamp or Notes on a new row, are not flagged by this handler.
    ''' </summary>
    Private Sub dgContactActivity_AfterCellUpdate(sender As Object, e As CellEventArgs) Handles dgContactActivity.AfterCellUpdate
        If e.Cell.Column.Key = "Annotation" Then
            Modified = True
            RaiseEvent NoteAddedOrChanged()
        End If
    End Sub
    ''' <summary>
    ''' Gets called initially when a grid row is selected
    ''' </summary>
    Private Sub dgContactActivity_AfterRowActivate(sender As Object, e As EventArgs) Handles dgContactActivity.AfterRowActivate
        ' Sets editing rights for the newly active row. A record whose state is Added gets
        ' editable DateStamp and Notes cells and enabled attach tools; any other record is locked.
        ' Open and Remove stay disabled until an attachment is activated in lvAttachments. Any
        ' exception, for example from a null active row or an unset m_RibbonTab, ends the handler
        ' without a message.
        Try
            'Enable editing based on edit state of the note
            Dim tblContactActivity As tblContactActivity = CType(dgContactActivity.ActiveRow.ListObject(), tblContactActivity)
            If tblContactActivity.ChangeTracker.State = ObjectState.Added Then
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
            m_RibbonTab.Ribbon.ToolbarsManager.Tools.Item("ContactActivity_OpenAttachment").SharedProps.Enabled = False
            m_RibbonTab.Ribbon.ToolbarsManager.Tools.Item("ContactActivity_RemoveAttachment").SharedProps.Enabled = False
            ' The show-attachments tool follows the record's Boolean Attachment flag, which the
            ' attach paths set and RemoveAttachment clears on the last item.
            m_RibbonTab.Ribbon.ToolbarsManager.Tools.Item("ContactActivity_ShowAttachment").SharedProps.Enabled = tblContactActivity.Attachment
            ' Redraws the attachment list only when the attachments panel is open and this row is
            ' still the active one.
            AttachmentsDisplayRequired(tblContactActivity.ContactActivityID)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Handles the cell buttons. The Annotation column opens the annotation dialog; any other
    ''' button column is treated as the Notes editor. In both branches, rows whose
    ''' ContactActivityType is SMS or DebtorLetter are refused with a message before any dialog
    ''' opens.
    ''' </summary>
    Private Sub dgContactActivity_ClickCellButton(sender As Object, e As CellEventArgs) Handles dgContactActivity.ClickCellButton
        If e.Cell.Column.Key = "Annotation" Then
            If e.Cell.Row.Cells("ContactActivityType").Value = DataObject.Models.tblContactActivity.ContactActivityTypeEnum.SMS OrElse e.Cell.Row.Cells("ContactActivityType").Value = DataObject.Models.tblContactActivity.ContactActivityTypeEnum.DebtorLetter Then
                CoreFunctions.ShowMessage("Annotations cannot be added for text messages or debtors letters", "Annotation")
            Else
                Try
                    Dim frmContactActivity = New frmContactActivity

                    ' Pushes pending grid edits into the bound record, so the dialog receives
                    ' current values.
                    dgContactActivity.UpdateData()
                    Dim tblContactActivity As tblContactActivity = CType(e.Cell.Row.ListObject(), tblContactActivity)

                    ' After DisplayAnnotation returns, the text left in the form's txtNotes box is
                    ' written back into the Annotation cell, and the grid is flushed again to copy
                    ' it into the record.
                    frmContactActivity.DisplayAnnotation(tblContactActivity.Annotation, tblContactActivity)
                    e.Cell.Value = frmContactActivity.txtNotes.Text
                    dgContactActivity.UpdateData()
                Catch ex As Exception
                    ' The error is shown and the handler exits, so Modified stays unchanged when
                    ' the dialog fails.
                    CoreFunctions.ShowErrorMessage(ex.Message, "Annotation")
                    Exit Sub
                End Try
                ' This runs only when the dialog step above succeeds.
                Modified = True
                RaiseEvent NoteAddedOrChanged()
            End If
        Else
            If e.Cell.Row.Cells("ContactActivityType").Value = DataObject.Models.tblContactActivity.ContactActivityTypeEnum.SMS OrElse e.Cell.Row.Cells("ContactActivityType").Value = DataObject.Models.tblContactActivity.ContactActivityTypeEnum.DebtorLetter Then
                CoreFunctions.ShowMessage("Annotations cannot be added for text messages or debtors letters", "Annotation")
            Else
                Try

                    ' The same rule applies as in AfterRowActivate. An Added record opens with
                    ' False as the second argument, and its cell takes txtPlain's text afterwards.
                    ' An existing record opens with True and its cell is left untouched. Modified
                    ' is still set in both cases.
                    Dim frmContactActivity = New frmContactActivity
                    dgContactActivity.UpdateData()
                    Dim tblContactActivity As tblContactActivity = CType(e.Cell.Row.ListObject(), tblContactActivity)

                    If tblContactActivity.ChangeTracker.State = ObjectState.Added Then
                        frmContactActivity.DisplayNotes(tblContactActivity.Notes, False, tblContactActivity)
                        e.Cell.Value = frmContactActivity.txtPlain.Text
                    Else
                        frmContactActivity.DisplayNotes(tblContactActivity.Notes, True, tblContactActivity)
                    End If
                Catch ex As Exception
                    CoreFunctions.ShowErrorMessage(ex.Message, "Notes")
                    Exit Sub
                End Try
                Modified = True
                RaiseEvent NoteAddedOrChanged()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Dispatches a ribbon tool click by key. It returns True when the key is handled here and
    ''' False for unknown keys, so the caller can route the click elsewhere. RemoveAttachment also
    ''' returns False when no attachment is selected. The function has no declared return type, so
    ''' it returns Object.
    ''' </summary>
    Public Function RibbonToolClick(e As ToolClickEventArgs)
        Select Case e.Tool.Key
            Case "ContactActivity_NewNote"
                ' Builds a new record with a fresh Guid and starts tracking on it before any
                ' property is set. It fills ContactID, the current time, the current user and the
                ' text left in txtNotes by the note dialog, then appends it to the bound list.
                ' DataBind is needed because a plain List raises no change notifications that the
                ' grid could pick up.
                Dim frmContactActivity = New frmContactActivity
                dgContactActivity.UpdateData()
                Dim tblContactActivity = New tblContactActivity
                tblContactActivity.StartTrackingAll()
                tblContactActivity.ContactActivityID = Guid.NewGuid()
                frmContactActivity.DisplayNotes("", False, tblContactActivity)
                tblContactActivity.Notes = frmContactActivity.txtNotes.Text
                tblContactActivity.ContactID = m_ContactID
                tblContactActivity.DateStamp = Now
                tblContactActivity.UserID = CurrenttblUser.UserID
                m_tblContactActivityList.Add(tblContactActivity)
                dgContactActivity.DataBind()
                dgContactActivity.UpdateData()
                RaiseEvent NoteAddedOrChanged()
                Modified = True

                ' An empty grid skips this activation. Otherwise the last row is activated, which
                ' fires AfterRowActivate for it.
                If dgContactActivity.Rows.Count = 0 Then
                Else
                    dgContactActivity.Rows.Item(dgContactActivity.Rows.Count - 1).Activated = True
                End If
                ' The Expand tool's caption records the current mode. "Collapse Detail" means rows
                ' are currently expanded, so the rows are autosized again to include the new one.
                If m_RibbonTab.Ribbon.ToolbarsManager.Tools.Item("ContactActivity_Expand").SharedProps.Caption = "Collapse Detail" Then
                    'update grid rows to show all data
                    For i As Integer = 0 To dgContactActivity.Rows.Count - 1
                        dgContactActivity.Rows(i).PerformAutoSize()
                    Next

                End If
                dgContactActivity.ActiveRow = dgContactActivity.Rows(0)
                Return True

            Case "ContactActivity_Group"
                ' Toggles between the group-by layout and the plain horizontal layout.
                If dgContactActivity.DisplayLayout.ViewStyleBand = ViewStyleBand.OutlookGroupBy Then
                    dgContactActivity.DisplayLayout.ViewStyleBand = ViewStyleBand.Horizontal
                Else
                    dgContactActivity.DisplayLayout.ViewStyleBand = ViewStyleBand.OutlookGroupBy
                End If
                Return True

            ' Needs an active row to attach to. Each selected file is handled in its own Try
            ' block, so one failure shows a message and the loop moves on to the next file.
            Case "ContactActivity_AttachFile"
                If dgContactActivity.ActiveRow Is Nothing Then
                    CoreFunctions.ShowMessage("Please select a correspondence note to attach a file to", "Attach File")
                    Return True
                End If
                OpenFileDialog1.Multiselect = True
                Dim res = OpenFileDialog1.ShowDialog()
                If res <> System.Windows.Forms.DialogResult.OK Then Return True
                For Each filname In OpenFileDialog1.FileNames
                    Try
                        Dim fi = New IO.FileInfo(filname)
                        ' VB's "/" is floating division, so the limit is 2048 KB. For example,
                        ' 2,097,152 bytes gives exactly 2048 and is accepted, while 2,097,153
                        ' bytes gives about 2048.001 and is skipped.
                        If fi.Length / 1024 > (1024 * 2) Then
                            CoreFunctions.ShowErrorMessage("The attach file size can not be greater than 2 megabytes - File '" & filname & "' has been skipped", "Upload Attachment")
                        Else
                            Dim tblContactActivityAttachment = New tblContactActivityAttachment
                            ' ListObject is typed Object, so ContactActivityID,
                            ' tblContactActivityAttachments and Attachment are reached through
                            ' late binding on the active row's record.
                            tblContactActivityAttachment.ContactActivityID = dgContactActivity.ActiveRow.ListObject.ContactActivityID
                            Dim fileReader As IO.FileStream
                            Dim FileSize As Long
                            fileReader = IO.File.Open(filname, IO.FileMode.Open, IO.FileAccess.Read)
                            FileSize = fileReader.Length
                            ' The array's upper bound is FileSize - 1, so it holds exactly
                            ' FileSize bytes, and the whole file is read in one call.
                            Dim ImageData(FileSize - 1) As Byte
                            fileReader.Read(ImageData, 0, CInt(FileSize))
                            fileReader.Close()
                            tblContactActivityAttachment.AttachmentName = IO.Path.GetFileName(filname)
                            tblContactActivityAttachment.AttachmentType = ContactActivityAttachmentTypeEnum.File
                            tblContactActivityAttachment.Attachment = ImageData

                            ' The attachment goes into the record's in-memory collection only, and
                            ' the record's Attachment flag is set so the show-attachments tool can
                            ' be enabled for it. Nothing is written to the store here.
                            dgContactActivity.ActiveRow.ListObject.tblContactActivityAttachments.Add(tblContactActivityAttachment)
                            dgContactActivity.ActiveRow.ListObject.Attachment = True
                            dgContactActivity.UpdateData()
                            Dim itm = New UltraListViewItem
                            lvAttachments.Items.Add(itm)
                            itm.Value = tblContactActivityAttachment.AttachmentName
                            itm.Tag = tblContactActivityAttachment
                            ' Icon choice: the system's associated icon for the file name first.
                            ' If there is none, a resource image is chosen by attachment type,
                            ' then by a .pdf extension; any other extension leaves the item
                            ' without an image.
                            Dim icn = CoreFunctions.FindAssocIcon(tblContactActivityAttachment.AttachmentName)
                            If icn IsNot Nothing Then
                                itm.Appearance.Image = icn.ToBitmap()
                            Else
                                If tblContactActivityAttachment.AttachmentType = ContactActivityAttachmentTypeEnum.Preferences Then
                                    itm.Appearance.Image = My.Resources.Preferences32
                                ElseIf tblContactActivityAttachment.AttachmentType = ContactActivityAttachmentTypeEnum.Audio Then
                                    itm.Appearance.Image = My.Resources.Alert32
                                ElseIf tblContactActivityAttachment.AttachmentType = ContactActivityAttachmentTypeEnum.Text Then
                                    itm.Appearance.Image = My.Resources.Remission32
                                Else
                                    Dim extension = IO.Path.GetExtension(tblContactActivityAttachment.AttachmentName).ToLower
                                    Select Case extension
                                        Case ".pdf"
                                            itm.Appearance.Image = My.Resources.pdf32
                                        Case Else
                                    End Select
                                End If
                            End If

                        End If
                    Catch ex As Exception
                        CoreFunctions.ShowMessage("Failed to attach " & filname & " - " & ex.Message, "Attach File")
                    End Try
                Next
                Return True
            ' Checks the clipboard in a fixed order: image, then audio, then text, then a file
            ' drop list. Only the first kind found is attached. Every kind is added to the record
            ' at ActiveRow.ListIndex in the bound list and obeys the same 2048 KB limit.
            Case "ContactActivity_AttachClipboard"
                If dgContactActivity.ActiveRow IsNot Nothing Then
                    If My.Computer.Clipboard.ContainsImage() Then
                        Dim tblContactActivityAttachment = New tblContactActivityAttachment
                        tblContactActivityAttachment.ContactActivityID = m_tblContactActivityList(dgContactActivity.ActiveRow.ListIndex).ContactActivityID
                        tblContactActivityAttachment.AttachmentName = "Image"
                        tblContactActivityAttachment.AttachmentType = ContactActivityAttachmentTypeEnum.Preferences
                        ' The image is re-encoded as JPEG before the size check, so the limit
                        ' applies to the encoded bytes, not to the original clipboard bitmap.
                        ' Clipboard images are stored with the Preferences type under the fixed
                        ' name "Image".
                        Dim bmp As Image = My.Computer.Clipboard.GetImage()
                        Dim str = New IO.MemoryStream()
                        bmp.Save(str, ImageFormat.Jpeg)
                        Dim imgData() As Byte = str.ToArray()
                        str.Dispose()
                        bmp.Dispose()
                        If imgData.Length / 1024 > (1024 * 2) Then
                            CoreFunctions.ShowErrorMessage("The attach image size can not be greater than 2 megabytes", "Upload Attachment")
                        Else
                            tblContactActivityAttachment.Attachment = imgData
                            m_tblContactActivityList(dgContactActivity.ActiveRow.ListIndex).tblContactActivityAttachments.Add(tblContactActivityAttachment)
                            m_tblContactActivityList(dgContactActivity.ActiveRow.ListIndex).Attachment = True
                            dgContactActivity.UpdateData()
                            Dim itm = New UltraListViewItem
                            lvAttachments.Items.Add(itm)
                            itm.Value = tblContactActivityAttachment.AttachmentName
                            itm.Tag = tblContactActivityAttachment
                            itm.Appearance.Image = My.Resources.Preferences32
                        End If
                    ElseIf My.Computer.Clipboard.ContainsAudio() Then
                        Dim tblContactActivityAttachment = New tblContactActivityAttachment
                        tblContactActivityAttachment.ContactActivityID = m_tblContactActivityList(dgContactActivity.ActiveRow.ListIndex).ContactActivityID
                        tblContactActivityAttachment.AttachmentName = "Audio"
                        tblContactActivityAttachment.AttachmentType = ContactActivityAttachmentTypeEnum.Audio
                        ' GetStreamAsByteArray reads the audio stream in a single call and closes
                        ' it afterwards.
                        tblContactActivityAttachment.Attachment = GetStreamAsByteArray(My.Computer.Clipboard.GetAudioStream())
                        If tblContactActivityAttachment.Attachment.Length / 1024 > (1024 * 2) Then
                            CoreFunctions.ShowErrorMessage("The attach audio size can not be greater than 2 megabytes", "Upload Attachment")
                        Else
                            m_tblContactActivityList(dgContactActivity.ActiveRow.ListIndex).tblContactActivityAttachments.Add(tblContactActivityAttachment)
                            m_tblContactActivityList(dgContactActivity.ActiveRow.ListIndex).Attachment = True
                            dgContactActivity.UpdateData()
                            Dim itm = New UltraListViewItem
                            lvAttachments.Items.Add(itm)
                            itm.Value = tblContactActivityAttachment.AttachmentName
                            itm.Tag = tblContactActivityAttachment
                            itm.Appearance.Image = My.Resources.Alert32
                        End If

                    ElseIf My.Computer.Clipboard.ContainsText() Then
                        Dim tblContactActivityAttachment = New tblContactActivityAttachment
                        tblContactActivityAttachment.ContactActivityID = m_tblContactActivityList(dgContactActivity.ActiveRow.ListIndex).ContactActivityID
                        tblContactActivityAttachment.AttachmentName = "Text"
                        tblContactActivityAttachment.AttachmentType = ContactActivityAttachmentTypeEnum.Text
                        ' ASCIIEncoding replaces every character outside 7-bit ASCII with "?", so
                        ' accented or non-Latin text is stored altered. The size check counts the
                        ' encoded bytes, one byte per character.
                        Dim enc = New ASCIIEncoding
                        tblContactActivityAttachment.Attachment = enc.GetBytes(My.Computer.Clipboard.GetText())
                        If tblContactActivityAttachment.Attachment.Length / 1024 > (1024 * 2) Then
                            CoreFunctions.ShowErrorMessage("The attach text size can not be greater than 2 megabytes", "Upload Attachment")
                        Else
                            m_tblContactActivityList(dgContactActivity.ActiveRow.ListIndex).tblContactActivityAttachments.Add(tblContactActivityAttachment)
                            m_tblContactActivityList(dgContactActivity.ActiveRow.ListIndex).Attachment = True
                            dgContactActivity.UpdateData()
                            Dim itm = New UltraListViewItem
                            lvAttachments.Items.Add(itm)
                            itm.Value = tblContactActivityAttachment.AttachmentName
                            itm.Tag = tblContactActivityAttachment
                            itm.Appearance.Image = My.Resources.Remission32
                        End If
                    ElseIf My.Computer.Clipboard.ContainsFileDropList() Then
                        ' Same per-file handling as the AttachFile case: size check, a full read
                        ' into memory, the name taken from the path, the File type and an icon
                        ' lookup. The record is found through the list index instead of late
                        ' binding on ListObject.
                        For Each filname In My.Computer.Clipboard.GetFileDropList()
                            Try
                                Dim fi = New IO.FileInfo(filname)
                                If fi.Length / 1024 > (1024 * 2) Then
                                    CoreFunctions.ShowErrorMessage("The attach file size can not be greater than 2 megabytes - File '" & filname & "' has been skipped", "Upload Attachment")
                                Else
                                    Dim tblContactActivityAttachment = New tblContactActivityAttachment
                                    tblContactActivityAttachment.ContactActivityID = m_tblContactActivityList(dgContactActivity.ActiveRow.ListIndex).ContactActivityID
                                    Dim fileReader As IO.FileStream
                                    Dim FileSize As Long
                                    fileReader = IO.File.Open(filname, IO.FileMode.Open, IO.FileAccess.Read)
                                    FileSize = fileReader.Length
                                    Dim ImageData(FileSize - 1) As Byte
                                    fileReader.Read(ImageData, 0, CInt(FileSize))
                                    fileReader.Close()
                                    tblContactActivityAttachment.AttachmentName = IO.Path.GetFileName(filname)
                                    tblContactActivityAttachment.AttachmentType = ContactActivityAttachmentTypeEnum.File
                                    tblContactActivityAttachment.Attachment = ImageData
                                    m_tblContactActivityList(dgContactActivity.ActiveRow.ListIndex).tblContactActivityAttachments.Add(tblContactActivityAttachment)
                                    m_tblContactActivityList(dgContactActivity.ActiveRow.ListIndex).Attachment = True
                                    dgContactActivity.UpdateData()
                                    Dim itm = New UltraListViewItem
                                    lvAttachments.Items.Add(itm)
                                    itm.Value = tblContactActivityAttachment.AttachmentName
                                    itm.Tag = tblContactActivityAttachment
                                    Dim icn = CoreFunctions.FindAssocIcon(tblContactActivityAttachment.AttachmentName)
                                    If icn IsNot Nothing Then
                                        itm.Appearance.Image = icn.ToBitmap()
                                    Else
                                        If tblContactActivityAttachment.AttachmentType = ContactActivityAttachmentTypeEnum.Preferences Then
                                            itm.Appearance.Image = My.Resources.Preferences32
                                        ElseIf tblContactActivityAttachment.AttachmentType = ContactActivityAttachmentTypeEnum.Audio Then
                                            itm.Appearance.Image = My.Resources.Alert32
                                        ElseIf tblContactActivityAttachment.AttachmentType = ContactActivityAttachmentTypeEnum.Text Then
                                            itm.Appearance.Image = My.Resources.Remission32
                                        Else
                                            Dim extension = IO.Path.GetExtension(tblContactActivityAttachment.AttachmentName).ToLower
                                            Select Case extension
                                                Case ".pdf"
                                                    itm.Appearance.Image = My.Resources.pdf32
                                                Case Else
                                            End Select
                                        End If
                                    End If
                                End If
                            Catch ex As Exception
                                CoreFunctions.ShowMessage("Failed to attach " & filname & " - " & ex.Message, "Attach File")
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
                ' The second panel of the split container holds lvAttachments. The tool's caption
                ' is switched to match whether that panel is now shown or hidden.
                SplitContainer.Panel2Collapsed = Not SplitContainer.Panel2Collapsed
                If SplitContainer.Panel2Collapsed Then
                    m_RibbonTab.Ribbon.ToolbarsManager.Tools.Item("ContactActivity_ShowAttachment").SharedProps.Caption = "Show Attachments"
                Else
                    m_RibbonTab.Ribbon.ToolbarsManager.Tools.Item("ContactActivity_ShowAttachment").SharedProps.Caption = "Hide Attachments"
                    ' When the panel opens, the list is rebuilt for the active row.
                    ' AttachmentsHaveBeenRead fetches attachments when the record's collection is
                    ' empty and shows a placeholder row. Both outcomes then lead to
                    ' DisplayAttachments, which clears the list and shows whatever the collection
                    ' now holds.
                    lvAttachments.Items.Clear()
                    If dgContactActivity.ActiveRow IsNot Nothing Then
                        Dim tblContactActivity As tblContactActivity = CType(dgContactActivity.ActiveRow.ListObject(), tblContactActivity)
                        If AttachmentsHaveBeenRead(tblContactActivity) = False Then
                            DisplayAttachments(tblContactActivity)
                        Else
                            DisplayAttachments(tblContactActivity)
                        End If
                    End If
                End If
                Return True

            Case "ContactActivity_OpenAttachment"
                ' The attachment is opened from the item's Tag. The placeholder row has a Nothing
                ' tag and is ignored by OpenAttachment.
                Dim itm = lvAttachments.ActiveItem
                If itm Is Nothing Then
                    CoreFunctions.ShowMessage("Please select an attachment to open.", "Show Attachment")
                Else
                    OpenAttachment(itm)
                End If
                Return True

            Case "ContactActivity_RemoveAttachment"
                Dim itm = lvAttachments.ActiveItem
                If itm Is Nothing Then
                    CoreFunctions.ShowMessage("Please select an attachment to remove.", "Remove Attachment")
                    Return False
                End If
                ' The count is read before MarkAsDeleted, so a count of 1 means the collection
                ' holds only this attachment. In that case the record's Attachment flag is cleared
                ' and the open and remove tools are disabled. The list item is removed right away,
                ' but the record is only marked here, and the change shows in the grid after
                ' UpdateData.
                Dim Attachment = CType(itm.Tag, tblContactActivityAttachment)
                lvAttachments.Items.Remove(itm)
                ' This path needs an active grid row, because ListIndex is read without a check.
                If m_tblContactActivityList(dgContactActivity.ActiveRow.ListIndex).tblContactActivityAttachments.Count = 1 Then
                    m_tblContactActivityList(dgContactActivity.ActiveRow.ListIndex).Attachment = False
                    m_RibbonTab.Ribbon.ToolbarsManager.Tools.Item("ContactActivity_OpenAttachment").SharedProps.Enabled = False
                    m_RibbonTab.Ribbon.ToolbarsManager.Tools.Item("ContactActivity_RemoveAttachment").SharedProps.Enabled = False
                End If
                Attachment.MarkAsDeleted()

                dgContactActivity.UpdateData()

                Return True

            Case "ContactActivity_Expand"
                ' The caption is the state. "Expand Detail" autosizes every row to show its full
                ' text; the other caption resets every row to the layout's DefaultRowHeight.
                If e.Tool.SharedProps.Caption = "Expand Detail" Then
                    'update grid rows to show all data
                    For i As Integer = 0 To dgContactActivity.Rows.Count - 1
                        dgContactActivity.Rows(i).PerformAutoSize()
                    Next

                    e.Tool.SharedProps.Caption = "Collapse Detail"
                Else
                    For i As Integer = 0 To dgContactActivity.Rows.Count - 1
                        dgContactActivity.Rows(i).Height = dgContactActivity.DisplayLayout.Override.DefaultRowHeight
                    Next

                    e.Tool.SharedProps.Caption = "Expand Detail"
                End If
                Return True

        End Select
        Return False

    End Function

    ''' <summary>
    ''' Turns a whole stream into a byte array. Stream.Length requires a seekable stream, and
    ''' Convert.ToInt32 throws OverflowException for lengths above Int32.MaxValue. The stream is
    ''' closed here, so callers must not use it afterwards.
    ''' </summary>
    Private Function GetStreamAsByteArray(ByVal stream As System.IO.Stream) As Byte()
        Dim streamLength As Integer = Convert.ToInt32(stream.Length)
        Dim fileData As Byte() = New Byte(streamLength - 1) {}

        ' Read the stream into a byte array
        stream.Read(fileData, 0, streamLength)
        stream.Close()
        Return fileData
    End Function


    ''' <summary>
    ''' Passes the "ContactActivity_" prefix that every tool key in this class begins with, together
    ''' with this control's tbManager, and keeps the tab for the tool lookups made by the handlers.
    ''' </summary>
    Public Sub BuildRibbon(ByVal RibbonTab As RibbonTab)
        CoreFunctions.MergeRibbon("ContactActivity_", RibbonTab, tbManager, 0)
        m_RibbonTab = RibbonTab

    End Sub

    ''' <summary>
    ''' On right-click, hit-tests the point under the mouse. If that point lies in a row, the row is
    ''' activated first, which fires AfterRowActivate. The popup menu then opens with its key
    ''' through the caller's delegate. The menu also opens for clicks on non-row elements, but not
    ''' when no element is hit.
    ''' </summary>
    Private Sub dgContactActivity_MouseClick(sender As Object, e As MouseEventArgs) Handles dgContactActivity.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim uiElement As UIElement = dgContactActivity.DisplayLayout.UIElement.ElementFromPoint(New Point(e.X, e.Y))

            If uiElement Is Nothing Then
            Else
                Dim ugr As UltraGridRow = uiElement.GetContext(GetType(UltraGridRow))
                If ugr Is Nothing Then
                Else
                    ugr.Activate()

                End If

                m_dShowPopupMenu.DynamicInvoke(New Object() {"ContactActivity_PopupMenuContactActivity"})
            End If

        End If

    End Sub

#Region " Attachments "


    ''' <summary>
    ''' Enables Open for any activated attachment. Remove is enabled only when the active grid
    ''' record is Added, which keeps the rule that loaded notes are read-only.
    ''' </summary>
    Private Sub lvAttachments_ItemActivated(sender As Object, e As ItemActivatedEventArgs) Handles lvAttachments.ItemActivated
        If lvAttachments.Items.Count = 0 Then
        Else
            m_RibbonTab.Ribbon.ToolbarsManager.Tools.Item("ContactActivity_OpenAttachment").SharedProps.Enabled = True
            Dim tblContactActivity As tblContactActivity = CType(dgContactActivity.ActiveRow.ListObject(), tblContactActivity)
            If tblContactActivity.ChangeTracker.State = ObjectState.Added Then
                m_RibbonTab.Ribbon.ToolbarsManager.Tools.Item("ContactActivity_RemoveAttachment").SharedProps.Enabled = True
            End If
        End If
    End Sub

    Private Sub lvAttachments_ItemDoubleClick(sender As Object, e As ItemDoubleClickEventArgs) Handles lvAttachments.ItemDoubleClick
        OpenAttachment(e.Item)
    End Sub

    ''' <summary>
    ''' Resolves the bytes, type and name first. A linked shared attachment takes precedence and is
    ''' decompressed from its zipped image; otherwise the record's own zipped image is decompressed
    ''' when isZipped is set, or its raw Attachment bytes are used. Non-File types go to
    ''' frmAttachmentView. Files are routed by extension to the viewer, to a temporary file opened
    ''' by a WebBrowser, or to a save dialog.
    ''' </summary>
    Private Sub OpenAttachment(itm As UltraListViewItem)
        If itm.Tag IsNot Nothing Then
            Dim tblContactActivityAttachment = CType(itm.Tag, tblContactActivityAttachment)
            Dim ImageData As Byte()
            Dim AttachmentType As Byte
            Dim AttachmentName As String
            Dim cs = New CompressStream
            If tblContactActivityAttachment.tblContactActivitySharedAttachment IsNot Nothing Then
                ImageData = cs.Decompress(tblContactActivityAttachment.tblContactActivitySharedAttachment.AttachmentZippedImage)
                AttachmentType = tblContactActivityAttachment.tblContactActivitySharedAttachment.AttachmentType
                AttachmentName = tblContactActivityAttachment.tblContactActivitySharedAttachment.AttachmentName
            Else
                If tblContactActivityAttachment.isZipped Then
                    ImageData = cs.Decompress(tblContactActivityAttachment.ZippedImage)
                Else
                    ImageData = tblContactActivityAttachment.Attachment
                End If
                AttachmentType = tblContactActivityAttachment.AttachmentType
                AttachmentName = tblContactActivityAttachment.AttachmentName
            End If

            If AttachmentType <> ContactActivityAttachmentTypeEnum.File Then
                Dim frm = New frmAttachmentView
                frm.Display(AttachmentType, AttachmentName, ImageData)
            Else
                Dim extension = IO.Path.GetExtension(AttachmentName).ToLower
                Select Case extension
                    ' Image and plain-text extensions are shown in frmAttachmentView. The
                    ' extension is lower-cased first, so ".JPG" matches as well.
                    Case ".jpg", ".jpeg", ".bmp", ".png", ".gif", ".txt", ".xml", ".log", ".sql"
                        Dim frm = New frmAttachmentView
                        frm.Display(AttachmentType, AttachmentName, ImageData)
                    Case ".doc", ".docx", ".xls", ".xlsx", ".pdf"
                        Dim ms As IO.MemoryStream
                        Try
                            ms = New IO.MemoryStream(ImageData)
                            ' Create a temp file on your computer
                            Dim TempFile As String
                            ' The temp file takes the attachment's own name in the user's temp
                            ' folder. FileMode.Create overwrites an earlier copy of the same name.
                            ' If that file is locked, for instance still open in another program,
                            ' the outer Catch shows the "cannot be accessed" message.
                            TempFile = IO.Path.Combine(IO.Path.GetTempPath(), AttachmentName)

                            Using outputFile As New IO.FileStream(TempFile, IO.FileMode.Create, IO.FileAccess.Write)
                                ' Copy the memory stream to the temp file
                                Dim data As Byte() = Nothing

                                ReDim data(CInt(ms.Length - 1))
                                ms.Read(data, 0, CInt(ms.Length))
                                outputFile.Write(data, 0, data.Length)
                                ms.Close()
                            End Using

                            Try
                                Dim WebBrowser = New WebBrowser()
                                ' Passing True as the second argument to Navigate asks the browser
                                ' to open the file in a new window.
                                WebBrowser.Navigate(TempFile, True)

                            Catch ex As Exception
                                CoreFunctions.ShowErrorMessage("This Document cannot be shown with your current Browser.  This may be due to some form of incompatibility, we recommend the use of Internet Explorer 10.  The problem may also be caused by a scheduled system update.  Try restarting your system and repeat this action.", "Display Attachment")
                            Finally
                                ms.Close()
                            End Try
                        Catch ex As Exception
                            CoreFunctions.ShowMessage("The attachment cannot be accessed at the moment.  Please check that you do not already have the attachment open", "Open Attachment")
                            Exit Sub
                        End Try
                    Case Else
                        ' Unknown file types are offered for saving. For the name "report.csv",
                        ' the dialog proposes "report" with the filter "*.csv|*.csv", and
                        ' AddExtension appends ".csv" when the user leaves the extension off.
                        Dim FileDialog = New SaveFileDialog
                        FileDialog.Title = "Save Attachment"
                        FileDialog.FileName = IO.Path.GetFileNameWithoutExtension(AttachmentName)
                        FileDialog.AddExtension = True
                        FileDialog.Filter = "*" & IO.Path.GetExtension(AttachmentName) & "|*" & IO.Path.GetExtension(AttachmentName)
                        Dim res = FileDialog.ShowDialog
                        If res <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                        Dim fs As IO.FileStream = Nothing
                        Try
                            fs = IO.File.Open(FileDialog.FileName, IO.FileMode.Create, IO.FileAccess.Write)
                            Dim FileSize As Long
                            FileSize = ImageData.Length
                            fs.Write(ImageData, 0, CInt(FileSize))
                            fs.Flush()
                            fs.Close()
                        Catch ex As Exception
                            CoreFunctions.ShowMessage("The attachment could not be saved - " & ex.Message, "Save Attachment")
                        Finally
                            If fs IsNot Nothing Then
                                fs.Close()
                            End If
                        End Try
                End Select

            End If
        End If
    End Sub
    
    ''' <summary>
    ''' Treats an empty attachment collection as not yet loaded. It fetches the attachments in a
    ''' Using block, shows a placeholder item whose Tag is Nothing and returns False. A record that
    ''' really has no attachments is therefore fetched again each time this runs.
    ''' </summary>
    Private Function AttachmentsHaveBeenRead(ByVal tblContactActivity As tblContactActivity) As Boolean
        If tblContactActivity.tblContactActivityAttachments.Count = 0 Then
            'still reading attachments
            Using CA As New ContactActivity(ConnectionKey)
                CA.GetContactActivityAttachments(tblContactActivity)
            End Using
            Dim itm = New UltraListViewItem
            lvAttachments.Items.Clear()
            lvAttachments.Items.Add(itm)
            itm.Value = "Reading Attachments Please Wait"
            itm.Tag = Nothing
            itm.Appearance.Image = My.Resources.Restore32
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Signature for marshalling an attachments-loaded notice back onto the control's UI thread.
    ''' </summary>
    Private Delegate Sub dAttachmentsReadComplete(ByVal ContactActivityID As Guid)

    ''' <summary>
    ''' Uses Me.Invoke so that AttachmentsDisplayRequired, which touches the grid and list view,
    ''' runs on the thread that owns the control.
    ''' </summary>
    Private Sub AttachmentsReadComplete(ByVal ContactActivityID As Guid)
        Me.Invoke(New dAttachmentsReadComplete(AddressOf AttachmentsDisplayRequired), New Object() {ContactActivityID})
    End Sub

    Private Delegate Sub dAttachmentsDisplayRequired(ByVal ContactActivityID As Guid)

    ''' <summary>
    ''' Redraws only when the attachments panel is open and the given ID matches the active row. A
    ''' notice for a row that is no longer active is thereby ignored. Exceptions, such as those from
    ''' a null active row, end the call without a message.
    ''' </summary>
    Private Sub AttachmentsDisplayRequired(ByVal ContactActivityID As Guid)
        Try
            If SplitContainer.Panel2Collapsed = False Then
                Dim tblContactActivity As tblContactActivity = CType(dgContactActivity.ActiveRow.ListObject(), tblContactActivity)
                If tblContactActivity.ContactActivityID = ContactActivityID Then
                    DisplayAttachments(tblContactActivity)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds lvAttachments from the record's collection. For each item the shared attachment's
    ''' name and type are preferred when one is linked. The Tag holds the attachment record for
    ''' OpenAttachment and for removal. The associated system icon is looked up by extension, with
    ''' the same type and .pdf fallbacks as the attach paths.
    ''' </summary>
    Private Sub DisplayAttachments(ByVal tblContactActivity As tblContactActivity)

        lvAttachments.Items.Clear()
        For Each Attachment In tblContactActivity.tblContactActivityAttachments
            Dim itm = New UltraListViewItem
            lvAttachments.Items.Add(itm)
            Dim AttachmentName As String
            Dim AttachmentType As Byte
            If Attachment.tblContactActivitySharedAttachment IsNot Nothing Then
                AttachmentName = Attachment.tblContactActivitySharedAttachment.AttachmentName
                AttachmentType = Attachment.tblContactActivitySharedAttachment.AttachmentType
            Else
                AttachmentName = Attachment.AttachmentName
                AttachmentType = Attachment.AttachmentType
            End If
            itm.Value = AttachmentName
            itm.Tag = Attachment
            Dim extension = IO.Path.GetExtension(AttachmentName).ToLower
            Dim icn = CoreFunctions.FindAssocIcon(extension)
            If icn IsNot Nothing Then
                itm.Appearance.Image = icn.ToBitmap()
            Else
                If AttachmentType = ContactActivityAttachmentTypeEnum.Preferences Then
                    itm.Appearance.Image = My.Resources.Preferences32
                ElseIf AttachmentType = ContactActivityAttachmentTypeEnum.Audio Then
                    itm.Appearance.Image = My.Resources.Alert32
                ElseIf AttachmentType = ContactActivityAttachmentTypeEnum.Text Then
                    itm.Appearance.Image = My.Resources.Remission32
                Else
                    Select Case extension
                        Case ".pdf"
                            itm.Appearance.Image = My.Resources.pdf32
                        Case Else
                    End Select
                End If
            End If


        Next
    End Sub

#End Region


End Class
