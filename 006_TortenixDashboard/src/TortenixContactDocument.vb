' Lists the documents stored for a contact and lets the user attach, open, save or remove them
' through ribbon tools. Display loads the records into m_tblContactDocuments and adds one
' list-view item per record, with the record itself held in the item's Tag. The attach actions
' append new records to that same list and add matching items, so Display must run before any
' attach. BuildRibbon must run before an item is activated, because activation enables a tool
' through the stored ribbon tab. RibbonToolClick routes by tool key, and opening goes through
' OpenAttachment, which either shows a viewer or saves the bytes to disk.
Imports Infragistics.Win.UltraWinListView
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject.Linq.SqlServer
Imports Tortenix.CoreV4
Imports System.IO

Public Class TortenixContactDocument

#Region "Member Variables"
    Private m_ContactID As Guid
    Private m_RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab
    Private UpdateInProgress As Boolean = False
    Private Modified As Boolean
    ''' <summary>
    ''' Records behind the list view; Display replaces it, and the attach actions add to it, so it
    ''' is null until Display has run.
    ''' </summary>
    Private m_tblContactDocuments As List(Of tblContactDocument)
#End Region

#Region "Events"
    ''' <summary>
    ''' Raised only when a cell in the Annotation column changes.
    ''' </summary>
    Public Event NoteAddedOrChanged()
#End Region

#Region "Child Delegates"
    Private Delegate Sub dAttachmentsReadComplete(ByVal ContactActivityID As Guid)
    Private Delegate Sub dAttachmentsDisplayRequired(ByVal ContactActivityID As Guid)
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Displays the documents attached to the given contact
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Display(ByVal ContactID As Guid)

        ' The Using block disposes the data-access object once the list is fetched; the returned
        ' list is kept in the field for the attach and remove actions.
        Using MyDA As New Tortenix.Dashboard.ContactDocument(CoreV4.Common.ConnectionKey)
            m_tblContactDocuments = MyDA.GetContactDocumentList(ContactID)
        End Using

        lvContactDocument.Items.Clear()

        For Each itm As tblContactDocument In m_tblContactDocuments
            Dim aListItem As New UltraListViewItem
            lvContactDocument.Items.Add(aListItem)
            aListItem.Value = itm.ContactDocumentName
            ' The record is kept in Tag so that open and remove can reach it straight from the
            ' selected item.
            aListItem.Tag = itm
            ' The system-associated icon for the file name takes precedence; the type-based images
            ' are used only when no icon is found.
            Dim EmbeddedIcon As System.Drawing.Icon = CoreV4.CoreFunctions.FindAssocIcon(itm.ContactDocumentName)
            If Not EmbeddedIcon Is Nothing Then
                aListItem.Appearance.Image = EmbeddedIcon.ToBitmap
            Else
                If itm.ContactDocumentType = 3 Then
                    'A image
                    aListItem.Appearance.Image = My.Resources.Preferences32
                    Continue For
                ElseIf itm.ContactDocumentType = 2 Then
                    'Audio
                    aListItem.Appearance.Image = My.Resources.Alert32
                    Continue For
                ElseIf itm.ContactDocumentType = 0 Then
                    'text
                    aListItem.Appearance.Image = My.Resources.Remission32
                    Continue For
                Else
                    ' Only ".pdf" gets a built-in image here; any other extension with no
                    ' associated icon leaves the item without an image.
                    Select Case Path.GetExtension(itm.ContactDocumentName).ToLower
                        Case ".pdf"
                            aListItem.Appearance.Image = My.Resources.pdf32
                        Case Else

                    End Select
                End If
            End If
        Next itm

    End Sub

    Public Function UpdateContactActivity() As Boolean

    End Function

    ''' <summary>
    ''' Only an edit to the Annotation column flags the control as modified and notifies listeners;
    ''' edits to other columns are ignored.
    ''' </summary>
    Private Sub dgContactActivity_AfterCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs)
        If e.Cell.Column.Key = "Annotation" Then
            Modified = True
            RaiseEvent NoteAddedOrChanged()
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the tool key belongs to this control, including when the user cancels or
    ''' nothing is selected, and False otherwise, so the caller can pass the click on to another
    ''' handler.
    ''' </summary>
    Public Function RibbonToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Object

        Select Case e.Tool.Key
            Case "ContactDocuments_AttachFile"
                Me.OpenFileDialog1.Multiselect = True
                Dim aResult As System.Windows.Forms.DialogResult = Me.OpenFileDialog1.ShowDialog
                ' A cancelled dialog still counts as handled.
                If aResult <> Windows.Forms.DialogResult.OK Then Return True

                For Each aFileName In Me.OpenFileDialog1.FileNames
                    Try
                        Dim aFileInfo As New FileInfo(aFileName)
                        ' Division by 1024 yields a Double, so the limit is exact in bytes:
                        ' 2,097,152 bytes gives 2048.0 and is accepted, while 2,097,153 gives
                        ' about 2048.001 and is skipped with a message.
                        If (aFileInfo.Length / 1024) > 2048 Then
                            CoreV4.CoreFunctions.ShowErrorMessage("The attach file size can not be greater than 2 megabytes - File '" & aFileName & "' has been skipped", "Upload Attachment")
                        Else
                            Dim aActivity As New tblContactDocument
                            ' The whole file is read into memory and stored in the record.
                            Dim aStream As FileStream = File.Open(aFileName, FileMode.Open, FileAccess.Read)
                            Dim aLength As Int64 = aStream.Length
                            ' VB array bounds are upper bounds, so Length - 1 gives exactly Length
                            ' elements.
                            Dim newB(aLength - 1) As Byte
                            aStream.Read(newB, 0, aLength)
                            aStream.Close()
                            aActivity.ContactDocumentName = Path.GetFileName(aFileName)
                            ' Type 4 is set for every picked file, so the type checks below do not
                            ' match and only the associated icon or the extension decides the
                            ' image.
                            aActivity.ContactDocumentType = 4
                            aActivity.ContactDocument = newB
                            'Save the record
                            m_tblContactDocuments.Add(aActivity)

                            Dim aListItem As New UltraListViewItem
                            lvContactDocument.Items.Add(aListItem)
                            aListItem.Value = aActivity.ContactDocumentName
                            aListItem.Tag = aActivity
                            Dim EmbeddedIcon As System.Drawing.Icon = CoreV4.CoreFunctions.FindAssocIcon(aActivity.ContactDocumentName)
                            If Not EmbeddedIcon Is Nothing Then
                                aListItem.Appearance.Image = EmbeddedIcon.ToBitmap
                            Else
                                If aActivity.ContactDocumentType = 3 Then
                                    'A image
                                    aListItem.Appearance.Image = My.Resources.Preferences32
                                    Continue For
                                ElseIf aActivity.ContactDocumentType = 2 Then
                                    'Audio
                                    aListItem.Appearance.Image = My.Resources.Alert32
                                    Continue For
                                ElseIf aActivity.ContactDocumentType = 0 Then
                                    'text
                                    aListItem.Appearance.Image = My.Resources.Remission32
                                    Continue For
                                Else
                                    Select Case Path.GetExtension(aActivity.ContactDocumentName).ToLower
                                        Case ".pdf"
                                            aListItem.Appearance.Image = My.Resources.pdf32
                                        Case Else

                                    End Select
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        ' A failure on one file is reported and the loop moves on to the next
                        ' selected file.
                        CoreV4.CoreFunctions.ShowMessage("Failed to attach " & aFileName & " - " & ex.Message, "Attach File")
                    End Try
                Next aFileName
                Return True

            Case "ContactDocuments_AttachClipboard"
                ' Only the first matching clipboard format is used, checked in this order: image,
                ' audio, text, then a file drop list.
                If My.Computer.Clipboard.ContainsImage Then
                    Dim aActivity As New tblContactDocument
                    aActivity.ContactDocumentName = "Image"
                    aActivity.ContactDocumentType = 3
                    Dim aImage As Image = My.Computer.Clipboard.GetImage
                    Dim ms As MemoryStream = New MemoryStream
                    ' The image is first encoded as JPEG, and the size limit is applied to the
                    ' encoded bytes rather than to the bitmap in memory.
                    aImage.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                    Dim byteImage As Byte() = ms.ToArray()
                    If (byteImage.Length / 1024) > 2048 Then
                        CoreV4.CoreFunctions.ShowErrorMessage("The attach image size can not be greater than 2 megabytes", "Upload Attachment")
                    Else
                        aActivity.ContactDocument = byteImage
                        'Save the record
                        m_tblContactDocuments.Add(aActivity)

                        Dim aListItem As New UltraListViewItem
                        lvContactDocument.Items.Add(aListItem)
                        aListItem.Value = aActivity.ContactDocumentName
                        aListItem.Tag = aActivity
                        ' Clipboard items get a fixed image for their type, with no
                        ' associated-icon lookup, because their names ("Image", "Audio", "Text")
                        ' carry no extension.
                        aListItem.Appearance.Image = My.Resources.Preferences32
                    End If

                ElseIf My.Computer.Clipboard.ContainsAudio Then
                    Dim aActivity As New tblContactDocument
                    aActivity.ContactDocumentName = "Audio"
                    aActivity.ContactDocumentType = 2
                    ' The helper reads the audio stream into a byte array and closes it.
                    aActivity.ContactDocument = GetStreamAsByteArray(My.Computer.Clipboard.GetAudioStream())
                    If (aActivity.ContactDocument.Length / 1024) > 2048 Then
                        CoreV4.CoreFunctions.ShowErrorMessage("The attach audio size can not be greater than 2 megabytes", "Upload Attachment")
                    Else
                        'Save the record
                        m_tblContactDocuments.Add(aActivity)
                        Dim aListItem As New UltraListViewItem
                        Me.lvContactDocument.Items.Add(aListItem)
                        aListItem.Value = aActivity.ContactDocumentName
                        aListItem.Tag = aActivity
                        aListItem.Appearance.Image = My.Resources.Alert32
                    End If
                ElseIf My.Computer.Clipboard.ContainsText Then
                    Dim aActivity As New tblContactDocument
                    aActivity.ContactDocumentName = "Text"
                    aActivity.ContactDocumentType = 0
                    ' ASCIIEncoding replaces each character outside the 7-bit range with "?", so
                    ' only plain ASCII text survives unchanged.
                    Dim encoding As System.Text.ASCIIEncoding = New System.Text.ASCIIEncoding()
                    aActivity.ContactDocument = encoding.GetBytes(My.Computer.Clipboard.GetText())
                    If (aActivity.ContactDocument.Length / 1024) > 2048 Then
                        CoreV4.CoreFunctions.ShowErrorMessage("The attach text size can not be greater than 2 megabytes", "Upload Attachment")
                    Else
                        'Save the record
                        m_tblContactDocuments.Add(aActivity)
                        Dim aListItem As New UltraListViewItem
                        lvContactDocument.Items.Add(aListItem)
                        aListItem.Value = aActivity.ContactDocumentName
                        aListItem.Tag = aActivity
                        aListItem.Appearance.Image = My.Resources.Remission32
                    End If
                ElseIf My.Computer.Clipboard.ContainsFileDropList Then
                    ' A clipboard file list is handled the same way as files picked in the dialog,
                    ' including the per-file size check and per-file error message.
                    For Each aFileName In My.Computer.Clipboard.GetFileDropList
                        Try
                            Dim aFileInfo As New FileInfo(aFileName)
                            If (aFileInfo.Length / 1024) > 2048 Then
                                CoreV4.CoreFunctions.ShowErrorMessage("The attach file size can not be greater than 2 megabytes - File '" & aFileName & "' has been skipped", "Upload Attachment")
                            Else
                                Dim aActivity As New tblContactDocument
                                Dim aStream As FileStream = File.Open(aFileName, FileMode.Open, FileAccess.Read)
                                Dim aLength As Int64 = aStream.Length
                                Dim newB(aLength - 1) As Byte
                                aStream.Read(newB, 0, aLength)
                                aStream.Close()
                                aActivity.ContactDocumentName = Path.GetFileName(aFileName)
                                aActivity.ContactDocumentType = 4
                                aActivity.ContactDocument = newB
                                'Save the record
                                m_tblContactDocuments.Add(aActivity)
                                Dim aListItem As New UltraListViewItem
                                lvContactDocument.Items.Add(aListItem)
                                aListItem.Value = aActivity.ContactDocumentName
                                aListItem.Tag = aActivity
                                Dim EmbeddedIcon As System.Drawing.Icon = CoreV4.CoreFunctions.FindAssocIcon(aActivity.ContactDocumentName)
                                If Not EmbeddedIcon Is Nothing Then
                                    aListItem.Appearance.Image = EmbeddedIcon.ToBitmap
                                Else
                                    If aActivity.ContactDocumentType = 3 Then
                                        'A image
                                        aListItem.Appearance.Image = My.Resources.Preferences32
                                        Continue For
                                    ElseIf aActivity.ContactDocumentType = 2 Then
                                        'Audio
                                        aListItem.Appearance.Image = My.Resources.Alert32
                                        Continue For
                                    ElseIf aActivity.ContactDocumentType = 0 Then
                                        'text
                                        aListItem.Appearance.Image = My.Resources.Remission32
                                        Continue For
                                    Else
                                        Select Case Path.GetExtension(aActivity.ContactDocumentName).ToLower
                                            Case ".pdf"
                                                aListItem.Appearance.Image = My.Resources.pdf32
                                            Case Else

                                        End Select
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            CoreV4.CoreFunctions.ShowMessage("Failed to attach " & aFileName & " - " & ex.Message, "Attach File")
                        End Try
                    Next aFileName
                Else
                    CoreV4.CoreFunctions.ShowMessage("The data currently held in your clipboard can not be attached", "Attach Clipboard")
                End If
                Return True

            Case "ContactDocuments_OpenAttachment"
                ' Open and remove act on the active item, not on every selected item.
                Dim aItem As Infragistics.Win.UltraWinListView.UltraListViewItem = Me.lvContactDocument.ActiveItem
                If aItem Is Nothing Then Return True
                OpenAttachment(aItem)
                Return True

            Case "ContactDocuments_RemoveAttachment"
                Dim aItem As Infragistics.Win.UltraWinListView.UltraListViewItem = Me.lvContactDocument.ActiveItem
                If aItem Is Nothing Then Return True
                ' The Tag holds the record placed there by Display or by an attach action.
                Dim ContactDocumentToRemove As tblContactDocument = aItem.Tag
                Me.lvContactDocument.Items.Remove(aItem)
                ' The item leaves the view, but the record stays in m_tblContactDocuments and is
                ' only marked as deleted.
                ContactDocumentToRemove.MarkAsDeleted()
                Return True

            Case "ContactDocuments_ScanDocument"
                Dim aForm As New frmScanDocument

                Return True

            Case Else
                'Not handled
                Return False
        End Select

    End Function

#End Region

    ''' <summary>
    ''' The caller gives up the stream, since it is closed here. Convert.ToInt32 throws an
    ''' OverflowException when the length exceeds Int32.MaxValue.
    ''' </summary>
    Private Function GetStreamAsByteArray(ByVal stream As Stream) As Byte()
        Dim streamLength As Integer = Convert.ToInt32(stream.Length)
        Dim fileData As Byte() = New Byte(streamLength - 1) {}

        ' Read the stream into a byte array
        stream.Read(fileData, 0, streamLength)
        stream.Close()

        Return fileData
    End Function

    ''' <summary>
    ''' The tab is kept so that item activation can later reach the ribbon's tools manager;
    ''' BuildRibbon must therefore run before any item is activated.
    ''' </summary>
    Public Sub BuildRibbon(ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)
        '***************************************************************************
        'Merge all the tools with the ContactDocuments_ prefix
        '***************************************************************************

        Call CoreV4.CoreFunctions.MergeRibbon("ContactDocuments_", RibbonTab, tbManager, 0)
        m_RibbonTab = RibbonTab
    End Sub

    Private Sub lvContactDocument_ItemActivated(sender As Object, e As Infragistics.Win.UltraWinListView.ItemActivatedEventArgs) Handles lvContactDocument.ItemActivated
        ' Enabling the open tool needs m_RibbonTab, which is set only by BuildRibbon.
        If lvContactDocument.Items.Count = 0 Then Return
        m_RibbonTab.Ribbon.ToolbarsManager.Tools("ContactDocuments_OpenAttachment").SharedProps.Enabled = True
    End Sub

    Private Sub lvContactDocument_ItemDoubleClick(sender As Object, e As Infragistics.Win.UltraWinListView.ItemDoubleClickEventArgs) Handles lvContactDocument.ItemDoubleClick
        Call Me.OpenAttachment(e.Item)
    End Sub

    ''' <summary>
    ''' Text, image and audio records always open in the viewer form. Plain file records open in the
    ''' viewer only when their extension is in the list below; any other file is offered for saving
    ''' to disk instead.
    ''' </summary>
    Private Sub OpenAttachment(ByVal itm As Infragistics.Win.UltraWinListView.UltraListViewItem)
        ' Items without a record in Tag are ignored.
        If itm.Tag Is Nothing Then Return

        Dim aAttachment As tblContactDocument = itm.Tag

        Select Case aAttachment.ContactDocumentType
            Case ContactActivityAttachmentTypeEnum.Text, _
                ContactActivityAttachmentTypeEnum.Image, _
                ContactActivityAttachmentTypeEnum.Audio

                With New frmAttachmentView
                    .Display(aAttachment.ContactDocumentType, aAttachment.ContactDocumentName, aAttachment.ContactDocument)

                End With
            Case ContactActivityAttachmentTypeEnum.File
                '*******************************************************
                'Look for valid extensions
                '*******************************************************
                Select Case Path.GetExtension(aAttachment.ContactDocumentName).ToLower
                    Case ".jpeg", _
                        ".jpg", _
                        ".bmp", _
                        ".png", _
                        ".gif", _
                        ".xml", _
                        ".txt", _
                        ".log", _
                        ".sql", _
                        ".pdf"

                        'Damn its hardcoded
                        With New frmAttachmentView
                            .Display(aAttachment.ContactDocumentType, aAttachment.ContactDocumentName, aAttachment.ContactDocument)
                        End With
                        Return
                    Case ".doc", _
                        ".docx"
                        With New frmAttachmentView
                            .Display(aAttachment.ContactDocumentType, aAttachment.ContactDocumentName, aAttachment.ContactDocument)
                        End With
                        Return
                    Case ".xls", _
                        ".xlsx"
                        With New frmAttachmentView
                            .Display(aAttachment.ContactDocumentType, aAttachment.ContactDocumentName, aAttachment.ContactDocument)
                        End With
                        Return
                    ' An extension not listed falls through to the save dialog below.
                    Case Else
                End Select

                Dim aForm As New SaveFileDialog
                aForm.Title = "Save Attachment"
                ' The dialog's FileName is set without the extension, and AddExtension appends it
                ' from the filter.
                aForm.FileName = Path.GetFileNameWithoutExtension(aAttachment.ContactDocumentName)
                aForm.AddExtension = True
                ' The filter offers only the attachment's own extension; for "report.zip" it
                ' becomes "*.zip|*.zip".
                aForm.Filter = "*" & Path.GetExtension(aAttachment.ContactDocumentName) & "|*" & Path.GetExtension(aAttachment.ContactDocumentName)

                Dim aResult As Windows.Forms.DialogResult
                aResult = aForm.ShowDialog

                ' A cancelled dialog does nothing.
                If aResult <> Windows.Forms.DialogResult.OK Then
                Else

                    Dim aFileStream As FileStream = Nothing
                    Try
                        ' FileMode.Create overwrites an existing file of the same name.
                        aFileStream = File.Open(aForm.FileName, FileMode.Create, FileAccess.Write)
                        Dim aLength As Int64 = aAttachment.ContactDocument.Length
                        aFileStream.Write(aAttachment.ContactDocument, 0, aLength)
                        aFileStream.Flush()
                        aFileStream.Close()
                    Catch ex As Exception
                        CoreV4.CoreFunctions.ShowErrorMessage("Failed to save attachment " & aForm.FileName & " - " & ex.Message, "Save Attachment")
                    Finally
                        ' This Close also runs when Write or Flush throws before the Close inside
                        ' Try. Calling Close on a stream that is already closed has no effect.
                        If aFileStream IsNot Nothing Then aFileStream.Close()
                    End Try
                End If

        End Select
    End Sub
End Class
