''' <summary>
''' Shows a full-screen, borderless overlay with the screenshot as its background, on which the user
''' drags a selection with the left button. Mouse down anchors pntStart, mouse move turns the drag
''' into a normalized rcSelect, paint veils everything outside rcSelect, and mouse up crops the
''' screenshot to rcSelect into Image and closes with OK. Any key routed through ProcessCmdKey
''' closes it with Cancel.
''' </summary>
Public Class frmImageCaptureMask

    Private m_Image As Image
    Private rcSelect As New Rectangle
    Private pntStart As Point

    Public Sub New(ByVal screenShot As Image)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.BackgroundImage = screenShot
        ' Opacity runs from 0 to 1 and larger values are clamped, so 20 leaves the window fully
        ' opaque.
        Me.Opacity = 20
        Me.ShowInTaskbar = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.DoubleBuffered = True
    End Sub

    Public Property Image As Image
        Get
            Return Me.m_Image
        End Get
        Set(ByVal value As Image)
            Me.m_Image = value
        End Set
    End Property
    Protected Overrides Sub OnMouseDown(e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.pntStart = e.Location
            ' A zero-size rectangle at the click point clears the previous selection, so a click
            ' without a drag cannot produce a crop.
            Me.rcSelect = New Rectangle(e.Location, New Size(0, 0))
            Me.Invalidate()
        End If
    End Sub

    Protected Overrides Sub OnMouseMove(e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Min and max normalize the drag in any direction; for example, start (300,200) and
            ' mouse (100,50) give Rectangle(100,50,200,150).
            Dim lLeft As Integer = Math.Min(e.X, Me.pntStart.X)
            Dim lTop As Integer = Math.Min(e.Y, Me.pntStart.Y)
            Dim lRight As Integer = Math.Max(e.X, Me.pntStart.X)
            Dim lBottom As Integer = Math.Max(e.Y, Me.pntStart.Y)
            Me.rcSelect = New Rectangle(lLeft, lTop, lRight - lLeft, lBottom - lTop)
            Me.Invalidate()
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(e As System.Windows.Forms.MouseEventArgs)
        ' A plain click leaves a 0x0 rectangle, so nothing is cropped and the dialog stays open
        ' for another try.
        If Me.rcSelect.Width > 0 AndAlso Me.rcSelect.Height > 0 Then
            Me.Image = New Bitmap(Me.rcSelect.Width, Me.rcSelect.Height)
            Using gr As Graphics = Graphics.FromImage(Me.Image)
                ' Client coordinates of rcSelect are used directly as pixel coordinates in the
                ' screenshot and copied at 1:1 scale into the new bitmap.
                gr.DrawImage(Me.BackgroundImage, New Rectangle(0, 0, Me.Image.Width, Me.Image.Height), Me.rcSelect, GraphicsUnit.Pixel)
            End Using
            ' Setting DialogResult on a modal form closes it, which ends ShowDialog in the caller.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Using br As Brush = New SolidBrush(Color.FromArgb(120, Color.White))
            Dim lLeft As Integer = Me.rcSelect.X
            Dim lRight As Integer = Me.rcSelect.X + Me.rcSelect.Width
            Dim lTop As Integer = Me.rcSelect.Y
            Dim lBottom As Integer = Me.rcSelect.Y + Me.rcSelect.Height
            ' Four bands (left strip, right strip, and the top and bottom pieces between them)
            ' cover everything except the selection; before any drag, rcSelect is empty at 0,0, so
            ' the right band veils the whole form.
            e.Graphics.FillRectangle(br, New Rectangle(0, 0, lLeft, Me.Height))
            e.Graphics.FillRectangle(br, New Rectangle(lRight, 0, Me.Width - lRight, Me.Height))
            e.Graphics.FillRectangle(br, New Rectangle(lLeft, 0, lRight - lLeft, lTop))
            e.Graphics.FillRectangle(br, New Rectangle(lLeft, lBottom, lRight - lLeft, Me.Height - lBottom))
        End Using
        Using p As New Pen(Color.DarkRed, 2)
            e.Graphics.DrawRectangle(p, Me.rcSelect)
        End Using
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Windows.Forms.Message, keyData As System.Windows.Forms.Keys) As Boolean
        ' Every command key cancels, including keys unrelated to the capture, and the base still
        ' processes the key.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

End Class
