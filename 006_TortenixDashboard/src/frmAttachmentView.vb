' Shows a byte-array attachment in a modal dialog, on an image tab or a text tab, and lets the
' user save the raw bytes to disk. Callers go through Display or OpenAttachment, which store the
' name and bytes in fields and pick the tab from the attachment type. When the type is not
' Picture, Text or Audio, the file extension decides instead. The save handler reuses those stored
' fields, so OpenAttachment must run before the toolbar is used. An image's backing stream is held
' in a field until the form closes.
Imports Tortenix.CoreV4

Public Class frmAttachmentView
    Inherits frmBase

    Private m_Name As String
    Private m_Attachment As Byte()
    Private m_ImageStream As IO.MemoryStream

    ''' <summary>
    ''' Passes the Other type so the view is chosen from the extension of AttachmentName; for
    ''' example, "notes.txt" lands on the text tab.
    ''' </summary>
    Public Overloads Sub Display(ByVal AttachmentName As String, ByVal Attachment() As Byte)
        OpenAttachment(ContactActivityAttachmentTypeEnum.Other, AttachmentName, Attachment)
    End Sub

    Public Overloads Sub Display(ByVal AttachmentType As ContactActivityAttachmentTypeEnum, ByVal AttachmentName As String, ByVal Attachment() As Byte)
        OpenAttachment(AttachmentType, AttachmentName, Attachment)
    End Sub

    ''' <summary>
    ''' The form is shown modally only for image and text content. Audio only shows a message, and
    ''' other types depend on the extension match below.
    ''' </summary>
    Public Sub OpenAttachment(ByVal AttachmentType As ContactActivityAttachmentTypeEnum, ByVal Name As String, ByVal Attachment As Byte())

        m_Name = Name
        m_Attachment = Attachment

        If AttachmentType = ContactActivityAttachmentTypeEnum.Picture Then
            Try
                tcMain.Tabs(0).Selected = True

                Dim ms As New IO.MemoryStream(Attachment)
                picImage.Image = New Bitmap(ms)
                ' A Bitmap built from a stream needs that stream to stay open while the image is
                ' in use, so the stream is kept here and closed in FormClosed rather than at once.
                m_ImageStream = ms

            Catch ex As Exception

            End Try

            Me.ShowDialog()

        ElseIf AttachmentType = ContactActivityAttachmentTypeEnum.Text Then

            tcMain.Tabs(1).Selected = True

            Dim ms As New IO.MemoryStream(Attachment)
            Dim encoding As New System.Text.UTF8Encoding
            ' The whole byte array is decoded as UTF-8, whatever encoding the file was written in.
            txtAttachment.Text = encoding.GetString(Attachment)
            ms.Close()

            Me.ShowDialog()
        ElseIf AttachmentType = ContactActivityAttachmentTypeEnum.Audio Then
            CoreFunctions.ShowMessage("Audio Attachments not yet supported", "Play Audio")
        Else

            ' Lowercased so that "Photo.JPG" yields ".jpg" and matches the image case below.
            Dim extension As String = IO.Path.GetExtension(Name).ToLower

            Select Case extension
                Case ".jpeg", ".jpg", ".gif", ".png", ".bmp"       ' image

                    Try
                        tcMain.Tabs(0).Selected = True

                        Dim ms As New IO.MemoryStream(Attachment)
                        picImage.Image = New Bitmap(ms)
                        m_ImageStream = ms

                    Catch ex As Exception

                    End Try

                    Me.ShowDialog()
                Case ".xml", ".txt", ".sql", ".log"
                    tcMain.Tabs(1).Selected = True

                    Dim ms As New IO.MemoryStream(Attachment)
                    Dim encoding As New System.Text.UTF8Encoding
                    txtAttachment.Text = encoding.GetString(Attachment)
                    ms.Close()

                    Me.ShowDialog()
                Case ".rptx"                                            ' report
                Case ".lblx"                                            ' label
                Case ".defx"                                            ' definition (labeldefx)
                Case ".ltrx"                                            ' letter
            End Select

        End If

    End Sub

#Region "Form Events"
    Public Sub New()

        InitializeComponent()

        Try

            ' Runs after InitializeComponent, since tbMain and the form must already exist before
            ' styling is applied.
            tbMain.Ribbon.ApplicationMenuButtonImage = StyleManager.LogoMenu
            Me.Icon = StyleManager.Icon
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tbMain_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbMain.ToolClick

        Select Case e.Tool.Key

            Case "Close"
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()

            Case "Save"

                Dim sd As New SaveFileDialog
                sd.Title = "Save Attachment"
                ' For a name such as "scan.png", the dialog proposes "scan" with filter
                ' "*.png|*.png", so the saved file keeps the original extension.
                sd.FileName = IO.Path.GetFileNameWithoutExtension(m_Name)
                sd.AddExtension = True
                sd.Filter = "*" & IO.Path.GetExtension(m_Name) & "|*" & IO.Path.GetExtension(m_Name)

                Dim result As DialogResult = sd.ShowDialog

                If result = System.Windows.Forms.DialogResult.OK Then

                    Dim fs As IO.FileStream = Nothing

                    ' Write errors are caught and shown to the user.
                    Try
                        fs = IO.File.Open(sd.FileName, IO.FileMode.Create, IO.FileAccess.Write)
                        ' The whole stored byte array is written, and FileMode.Create truncates
                        ' any existing file of that name.
                        Dim l As Long = m_Attachment.Length
                        fs.Write(m_Attachment, 0, CInt(l))
                        fs.Flush()
                        fs.Close()
                    Catch ex As Exception
                        CoreFunctions.ShowMessage(ex.Message, "Save Attachment")
                    Finally
                        ' Runs on success too; closing an already closed FileStream has no effect,
                        ' so the stream is released on both paths.
                        If fs IsNot Nothing Then
                            fs.Close()
                        End If
                    End Try

                End If

        End Select
    End Sub

    Private Sub frmAttachmentView_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' Releases the stream held for the displayed Bitmap; it is Nothing when no image was
        ' loaded.
        If m_ImageStream IsNot Nothing Then
            m_ImageStream.Close()
            m_ImageStream = Nothing
        End If
    End Sub
#End Region

    Protected Overrides Sub SetFunctionKey()
        ' Identifier this form supplies to frmBase through the inherited m_FunctionKey field.
        m_FunctionKey = "ContactActivityAttachmentView"
    End Sub
End Class
