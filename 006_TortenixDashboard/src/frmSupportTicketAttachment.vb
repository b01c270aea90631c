' Dialog for collecting or browsing the files attached to a support ticket event, shown in a
' toolbar-driven grid bound to a shared attachment list. Display must be called first: it stores
' the event and mode, then fills the list from the database (view mode) or from the caller's list
' (new-event mode). Toolbar clicks add files or clipboard images to that list, remove rows, or
' open the selected attachment, and each change rebinds the grid and refreshes which tools are
' enabled. On accept, the whole list is handed back through the AttachmentsAdded event once the
' combined size passes the limit check.
Imports System.IO

Public Class frmSupportTicketAttachment

    Enum AttachmentDisplayMode
        NewSupportEvent
        ViewTicket
    End Enum


    ''' <summary>
    ''' Shared by every handler and bound to the grid through the binding source; in new-event mode
    ''' it may be the caller's own list object, so additions and removals show up in that list too.
    ''' </summary>
    Public listOfSupportTicketAttachments As List(Of Manager.DataObject.dtoSupportTicketAttachment)
    ''' <summary>
    ''' Supplies the TicketEventId stamped onto every attachment created in this dialog.
    ''' </summary>
    Private localSupportTicketEvent As New Manager.DataObject.dtoSupportTicketEvent
    Private localDisplayMode As AttachmentDisplayMode
    ''' <summary>
    ''' Raised only from AcceptChanges, with the full current list rather than just the newly added
    ''' items.
    ''' </summary>
    Public Event AttachmentsAdded(ByVal supportTicketAttachmentList As List(Of Manager.DataObject.dtoSupportTicketAttachment))
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try
            ' Styling is best effort; a failure here is swallowed so the form still opens.
            tbMain.Ribbon.ApplicationMenuButtonImage = CoreV4.StyleManager.LogoMenu
            Me.Icon = CoreV4.StyleManager.Icon
        Catch ex As Exception

        End Try

    End Sub
    Private Sub tbMain_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbMain.ToolClick
        Select Case e.Tool.Key
            Case "Close"
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()
            Case "AcceptChanges"
                ' The combined limit is 3 MB (3072 KB). For example, 3,200,000 bytes is 3125 KB,
                ' so it is rejected and the message reports 3.05 megabytes. Clipboard images are
                ' only checked here, not one by one.
                Dim totalSize As Integer = 0
                For Each SupportTicketAttachment As Manager.DataObject.dtoSupportTicketAttachment In listOfSupportTicketAttachments
                    totalSize += SupportTicketAttachment.Attachment.Length
                Next
                If (totalSize / 1024) > 1024 * 3 Then
                    CoreV4.CoreFunctions.ShowErrorMessage("The total size of the attachments can not be larger than 3 megabytes. The current total size is: " & Format(Math.Round(totalSize / 1024 / 1024, 2), "0.00") & " megabytes.", "Upload Attachment")
                    Return
                End If
                ' Accepting does not set DialogResult, so callers read the result from this event
                ' rather than from the dialog return value.
                RaiseEvent AttachmentsAdded(listOfSupportTicketAttachments)
                Me.Close()
            Case "AttachNewItem"
                If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim localSupportTicketAttachment As New Manager.DataObject.dtoSupportTicketAttachment
                    ' Each new attachment gets a fresh GUID and is tied to the current event, so
                    ' Display must have run before this.
                    localSupportTicketAttachment.TicketEventId = localSupportTicketEvent.TicketEventId
                    localSupportTicketAttachment.AttachmentID = Guid.NewGuid
                    Dim theFile As New FileInfo(OpenFileDialog1.FileName)
                    ' The per-file limit is 2048 KB. A file of 2,100,000 bytes is 2050.8 KB and is
                    ' refused before it is read.
                    If (theFile.Length / 1024) > 1024 * 2 Then
                        CoreV4.CoreFunctions.ShowErrorMessage("The attach size can not be greater than 2 megabytes", "Upload Attachment")
                        localSupportTicketAttachment.AttachmentName = ""
                        Return
                    Else
                        localSupportTicketAttachment.AttachmentName = Path.GetFileName(OpenFileDialog1.FileName)
                    End If
                    Try
                        ' Reading is wrapped so that a locked or unreadable file shows a message
                        ' and leaves the list unchanged.
                        Dim fs As FileStream = File.Open(OpenFileDialog1.FileName, FileMode.Open, FileAccess.Read)
                        Dim lngDataToread As Long = fs.Length
                        Dim buffer(lngDataToread - 1) As Byte

                        fs.Read(buffer, 0, lngDataToread)
                        fs.Close()
                        localSupportTicketAttachment.Attachment = buffer

                    Catch ex As Exception
                        CoreV4.CoreFunctions.ShowMessage("The attachment cannot be accessed at the moment.  Please check that you do not currently have the attachment open in another process and that you have access rights to open this file", "Add Attachment")
                        Return
                    End Try

                    ' The grid is rebound after every change to the list so the rows match its
                    ' contents.
                    listOfSupportTicketAttachments.Add(localSupportTicketAttachment)
                    dgSupportTicketAttachments.DataBind()

                    toggleButtons()

                End If
            Case "AttachClipboard"
                Dim objData As IDataObject = Clipboard.GetDataObject
                ' Only bitmap clipboard content is accepted. It is re-encoded as JPEG under the
                ' fixed name Clipboard.jpg, so several pasted images share the same name.
                Dim bm As System.Drawing.Image = CType(objData.GetData(DataFormats.Bitmap), System.Drawing.Image)
                If bm IsNot Nothing Then
                    Dim localSupportTicketAttachment As New Manager.DataObject.dtoSupportTicketAttachment

                    localSupportTicketAttachment.TicketEventId = localSupportTicketEvent.TicketEventId
                    localSupportTicketAttachment.AttachmentID = Guid.NewGuid
                    localSupportTicketAttachment.AttachmentName = "Clipboard.jpg"
                    Dim ms As New MemoryStream
                    bm.Save(ms, Imaging.ImageFormat.Jpeg)
                    Dim bytes As Byte() = ms.ToArray
                    ms.Dispose()
                    bm.Dispose()
                    localSupportTicketAttachment.Attachment = bytes
                    listOfSupportTicketAttachments.Add(localSupportTicketAttachment)
                    dgSupportTicketAttachments.DataBind()
                    toggleButtons()
                Else
                    CoreV4.CoreFunctions.ShowMessage("No image found in the clipboard", "Upload Attachment")
                End If

            Case "RemoveAttachment"
                If dgSupportTicketAttachments.DisplayLayout.ActiveRow IsNot Nothing Then
                    ' ActiveRow.ListObject is the bound attachment object itself, so it is removed
                    ' from the list by reference.
                    listOfSupportTicketAttachments.Remove(dgSupportTicketAttachments.ActiveRow.ListObject)
                    dgSupportTicketAttachments.DataBind()
                    toggleButtons()
                End If

            Case "ShowAttachment"
                ShowAttachment()
        End Select

    End Sub

    ''' <summary>
    ''' Entry point that must run before the dialog is used. In view mode, attachments are loaded
    ''' only when the event reports having some; otherwise the field keeps its previous value. In
    ''' new-event mode, oldListOfAttachments must not be Nothing, because its Count is read.
    ''' </summary>
    Public Sub Display(ByVal supportTicketEvent As Manager.DataObject.dtoSupportTicketEvent, ByVal DisplayMode As AttachmentDisplayMode, ByVal oldListOfAttachments As List(Of Manager.DataObject.dtoSupportTicketAttachment))
        Me.localSupportTicketEvent = supportTicketEvent
        Me.localDisplayMode = DisplayMode
        If DisplayMode = AttachmentDisplayMode.ViewTicket Then
            If supportTicketEvent.HasAttachment Then
                'retrieve all attachments for this event
                Using db As New Manager.DataProxy.TortenixSupportTicket
                    listOfSupportTicketAttachments = db.GetSupportTicketsAttachments(supportTicketEvent.TicketEventId)
                End Using
            End If
        Else

            ' A non-empty caller list is reused as is, so the caller's existing attachments stay
            ' editable. An empty one is replaced with a new list.
            If oldListOfAttachments.Count > 0 Then
                listOfSupportTicketAttachments = oldListOfAttachments
            Else
                listOfSupportTicketAttachments = New List(Of Manager.DataObject.dtoSupportTicketAttachment)
            End If

        End If
        SupportTicketAttachmentBindingSource.DataSource = listOfSupportTicketAttachments
        dgSupportTicketAttachments.DataBind()

        toggleButtons()
    End Sub

    ''' <summary>
    ''' In new-event mode, Show and Remove are enabled only when the list has items. In view mode,
    ''' every editing tool is disabled, leaving only Show and Close active.
    ''' </summary>
    Private Sub toggleButtons()
        If localDisplayMode = AttachmentDisplayMode.NewSupportEvent Then
            Try
                If listOfSupportTicketAttachments.Count = 0 Then

                    tbMain.Tools("ShowAttachment").SharedProps.Enabled = False
                    tbMain.Tools("RemoveAttachment").SharedProps.Enabled = False
                Else

                    tbMain.Tools("ShowAttachment").SharedProps.Enabled = True
                    tbMain.Tools("RemoveAttachment").SharedProps.Enabled = True
                End If
            Catch ex As Exception
                tbMain.Tools("ShowAttachment").SharedProps.Enabled = False
                tbMain.Tools("RemoveAttachment").SharedProps.Enabled = False
                tbMain.Tools("AttachClipboard").SharedProps.Enabled = False
            End Try
        Else
            tbMain.Tools("AcceptChanges").SharedProps.Enabled = False
            tbMain.Tools("AttachNewItem").SharedProps.Enabled = False
            tbMain.Tools("RemoveAttachment").SharedProps.Enabled = False
            tbMain.Tools("AttachClipboard").SharedProps.Enabled = False

        End If

    End Sub
    ''' <summary>
    ''' Holds the path most recently written by ShowAttachment for document types. Each later open
    ''' overwrites it, so only the last temp file is deleted at close.
    ''' </summary>
    Private TempFileName As String
    Private Sub frmSupportTicketAttachment_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If TempFileName <> "" Then
            Try
                ' Deletion errors are ignored so that closing the form cannot fail because of the
                ' temp file.
                My.Computer.FileSystem.DeleteFile(TempFileName)
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub dgSupportTicketAttachments_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgSupportTicketAttachments.DoubleClickRow
        ShowAttachment()
    End Sub


    ''' <summary>
    ''' Acts on the active grid row and picks a handler from the lower-cased file extension. Images
    ''' and text open in the in-app viewer; Office and PDF files are written to the temp folder and
    ''' opened in a new window; anything else is offered for saving. Any failure is shown as an
    ''' error message.
    ''' </summary>
    Private Sub ShowAttachment()
        If dgSupportTicketAttachments.ActiveRow IsNot Nothing Then
            Try
                Dim SupportTicketAttachmentID As Guid = CType(dgSupportTicketAttachments.ActiveRow.Cells("TicketEventID").Value, System.Guid)
                Dim fileName As String = CType(dgSupportTicketAttachments.ActiveRow.Cells("AttachmentName").Value, String)
                Dim fileData As Byte() = DirectCast(dgSupportTicketAttachments.ActiveRow.Cells("Attachment").Value, Byte())

                Select Case System.IO.Path.GetExtension(fileName).ToLower
                    Case ".jpg", ".gif", ".png", ".jpeg", ".tiff", ".bmp", ".txt", ".xml", ".log", ".sql"
                        Dim frm As New frmSupportTicketAttachmentView
                        frm.Display(fileName, fileData)
                    Case ".doc", ".xls", ".pdf", ".docx", ".xlsx"
                        Dim ms As New MemoryStream(fileData)
                        ' The temp copy keeps the attachment's own file name, so opening two
                        ' attachments with the same name writes to the same path.
                        TempFileName = System.IO.Path.Combine(System.IO.Path.GetTempPath, System.IO.Path.GetFileName(fileName))
                        Using fs As FileStream = New FileStream(TempFileName, FileMode.Create, FileAccess.Write)
                            Dim buffer(ms.Length - 1) As Byte

                            ms.Read(buffer, 0, ms.Length)
                            fs.Write(buffer, 0, buffer.Length)
                            ms.Close()
                        End Using
                        Dim wb As New System.Windows.Forms.WebBrowser
                        ' Passing True asks the WebBrowser to open the file in a new window
                        ' instead of inside this unshown control.
                        wb.Navigate(TempFileName, True)
                        ms.Close()
                        Me.Show()
                    Case Else

                        Dim SaveFileDialog1 As New SaveFileDialog
                        SaveFileDialog1.Title = "Save Attachment"
                        SaveFileDialog1.FileName = System.IO.Path.GetFileNameWithoutExtension(fileName)
                        SaveFileDialog1.AddExtension = True
                        ' The filter is built from the attachment's extension, for example
                        ' "*.zip|*.zip", so the saved file keeps its type.
                        SaveFileDialog1.Filter = "*" & System.IO.Path.GetExtension(fileName) & "|*" & System.IO.Path.GetExtension(fileName)
                        Dim result As DialogResult = SaveFileDialog1.ShowDialog()
                        If result <> Windows.Forms.DialogResult.OK Then Return
                        Dim fs As FileStream = Nothing

                        Try
                            fs = File.Open(SaveFileDialog1.FileName, FileMode.Create, FileAccess.Write)
                            Dim lngDataToread As Long = fileData.Length

                            fs.Write(fileData, 0, lngDataToread)
                            fs.Flush()
                            fs.Close()

                        Catch ex As Exception
                            CoreV4.CoreFunctions.ShowErrorMessage("The attachment could not be saved: " & ex.Message, "Save Attachment")
                        Finally
                            ' The Finally block closes the stream even when Open or Write throws,
                            ' so the destination file is not left open.
                            If fs IsNot Nothing Then
                                fs.Close()
                            End If
                        End Try
                End Select


            Catch ex As Exception
                CoreV4.CoreFunctions.ShowErrorMessage("The attachment could not be opened: " & ex.Message, "Show Attachment")
            End Try

        End If

    End Sub
End Class
