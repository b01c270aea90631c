' Shows a support-ticket attachment, held as a byte array, either as a zoomable picture or as
' decoded text, and lets the user save the raw bytes to disk. Display stores the name and bytes,
' picks a tab by file extension and shows the form. The Save toolbar handler reuses those stored
' fields, so Display must run first. The zoom trackbar rescales the decoded bitmap kept in
' TheImageOpened.
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.UltraWinToolbars

Public Class frmSupportTicketAttachmentView

#Region " Members "
  Private m_AttachmentName As String
  Private m_Attachment As Byte()
  Private TheImageOpened As System.Drawing.Bitmap
  Private TheImageRectThatCanBeManipulated As System.Drawing.Rectangle
  ''' <summary>
  ''' Trackbar value that means original size: the zoom factor is Value / 8, so the 1 to 16 range
  ''' gives 12.5% up to 200%.
  ''' </summary>
  Dim TrackBarCenter As Integer = 8

#End Region

#Region " Public "

  Public Sub Display(ByVal AttachmentName As String, ByVal Attachment As Byte())

    m_AttachmentName = AttachmentName
    m_Attachment = Attachment

    ' Lowercasing lets ".JPG" match too; extensions in no case reach Case Else, and the form is
    ' never shown.
    Dim Extension As String = IO.Path.GetExtension(AttachmentName).ToLower
    Select Case Extension
      Case ".jpeg", ".jpg", ".bmp", ".png", ".gif"

        Try
          tcMain.Tabs(0).Selected = True
          Dim ms As New IO.MemoryStream(Attachment)
          ' The copy into a new Bitmap lets the memory stream be closed, since a Bitmap built
          ' directly from a stream needs that stream to stay open.
          Using TheStreamImage As New System.Drawing.Bitmap(ms)
            TheImageOpened = New System.Drawing.Bitmap(TheStreamImage)
          End Using
          ms.Close()
          Me.PicImage.Width = TheImageOpened.Width
          Me.PicImage.Height = TheImageOpened.Height
          Me.PicImage.Image = TheImageOpened

          ' Any decode failure lands in the empty Catch, so bad image data just leaves the form
          ' unshown.
          MyBase.Show()

        Catch ex As Exception
        End Try


      Case ".xml", ".txt", ".log", ".sql"
        '// Text View
        tcMain.Tabs(1).Selected = True

        Dim ms As New IO.MemoryStream(Attachment)

        '// Attempt to detect text encoding
        Dim encoding As System.Text.Encoding = Nothing

        Dim s As New IO.MemoryStream(Attachment)
        If s.CanSeek Then
          Dim bom As Byte() = New Byte(3) {}
          ' Arrays shorter than four bytes leave the unread slots at zero. Only big-endian UTF-32
          ' is detected, and anything without a recognised mark falls back to UTF8.
          s.Read(bom, 0, 4)
          If bom(0) = &HEF AndAlso bom(1) = &HBB AndAlso bom(2) = &HBF Then
            encoding = System.Text.Encoding.UTF8
          ElseIf bom(0) = &HFF AndAlso bom(1) = &HFE Then
            encoding = System.Text.Encoding.Unicode
          ElseIf bom(0) = &HFE AndAlso bom(1) = &HFF Then
            encoding = System.Text.Encoding.BigEndianUnicode
          ElseIf bom(0) = 0 AndAlso bom(1) = 0 AndAlso bom(2) = &HFE AndAlso bom(3) = &HFF Then
            encoding = New System.Text.UTF32Encoding(True, True)
          Else
            encoding = System.Text.Encoding.UTF8
          End If

          s.Seek(0, IO.SeekOrigin.Begin)

        Else

          encoding = System.Text.Encoding.UTF8
        End If


        txtAttachment.Dock = DockStyle.Fill
        txtAttachment.Text = encoding.GetString(Attachment)
        ms.Close()

        MyBase.Show()
      Case Else
    End Select
  End Sub


#End Region

#Region " toolbar "

  Private Sub tbMain_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbMain.ToolClick
    Select Case e.Tool.Key
      Case "Close"

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

      Case "Save"

        Dim sVerdict As New SaveFileDialog()
        sVerdict.Title = "Save Attachment"
        sVerdict.FileName = IO.Path.GetFileNameWithoutExtension(Me.m_AttachmentName)
        sVerdict.AddExtension = True
        ' For "report.pdf" this gives "*.pdf|*.pdf", limiting the dialog to the attachment's own
        ' extension.
        sVerdict.Filter = "*" & IO.Path.GetExtension(Me.m_AttachmentName) & "|*" & IO.Path.GetExtension(Me.m_AttachmentName)

        Select Case True
          ' Select Case True with a single case acts as an If on the dialog result.
          Case sVerdict.ShowDialog = DialogResult.OK

            '// Save the file locally
            Dim f As IO.FileStream = Nothing
            Try
              f = IO.File.Open(sVerdict.FileName, IO.FileMode.Create, IO.FileAccess.Write)

              Dim length As Long = Me.m_Attachment.Length
              f.Write(Me.m_Attachment, 0, CInt(length))

              f.Flush()
              f.Close()

            Catch ex As Exception
              CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "Save Attachment")
            Finally
              ' Also runs after the Close in the Try; closing a FileStream twice does no harm.
              If f IsNot Nothing Then
                f.Close()
              End If
            End Try


        End Select

    End Select
  End Sub


#End Region

#Region " ctor "


  Public Sub New()

    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()
    Try
      tbMain.Ribbon.ApplicationMenuButtonImage = CoreV4.StyleManager.LogoMenu
      Me.Icon = CoreV4.StyleManager.Icon
    Catch ex As Exception
    End Try

    Me.tbZoom.MinValue = 1
    Me.tbZoom.MaxValue = 16
    ' If this raises ValueChanged, TheImageOpened is still Nothing, so no rescale happens.
    Me.tbZoom.Value = TrackBarCenter

    Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)

  End Sub

#End Region

#Region " Zoom Functions "

  Private Sub tbZoom_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbZoom.ValueChanged

    ' Text attachments leave TheImageOpened unset, so the trackbar does nothing for them.
    If TheImageOpened IsNot Nothing Then
      ' A 400x320 image at Value 12 gives 12 / 8 = 1.5, so 600x480; at Value 1 it is 50x40.
      Dim width As Integer = CInt(TheImageOpened.Width * (tbZoom.Value / TrackBarCenter))
      Dim height As Integer = CInt(TheImageOpened.Height * (tbZoom.Value / TrackBarCenter))

      Dim TheResizedImage As Image = New Bitmap(width, height)
      Using TheGraphic As Graphics = Graphics.FromImage(TheResizedImage)
        TheGraphic.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        TheGraphic.DrawImage(TheImageOpened, 0, 0, width, height)

      End Using


      PicImage.Width = TheResizedImage.Width
      PicImage.Height = TheResizedImage.Height
      Dim ThePreviousImage As Image = PicImage.Image
      PicImage.Image = TheResizedImage
      ' Only the previous scaled copy is disposed; the original is kept as the source for every
      ' later rescale.
      If ThePreviousImage IsNot Nothing AndAlso ThePreviousImage IsNot TheImageOpened Then
        ThePreviousImage.Dispose()
      End If
    End If
  End Sub


#End Region


End Class
