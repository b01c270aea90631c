' Lets the user capture a rectangular region of the primary screen into the picture box and return
' it to the caller as Image. The ScreenRectangle tool hides the caller's windows and this form,
' copies the whole primary screen into a bitmap, and passes it to frmImageCaptureMask, whose
' cropped selection becomes the picture. The windows are then shown again. Quit and SaveandClose
' only set the dialog result, so the caller decides whether to use Image. ParentForms must be set
' before capturing if the caller's windows are to be kept out of the shot.
Imports System.IO

Public Class frmImageCapture
    Private m_ParentForms As List(Of Form)

    Public WriteOnly Property ParentForms As List(Of Form)
        Set(ByVal value As List(Of Form))
            m_ParentForms = value
        End Set
    End Property

    Public ReadOnly Property Image As Image
        Get
            Return pbImage.Image
        End Get
    End Property

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.Logo32()
        Me.Icon = StyleManager.Icon()
    End Sub

    Private Sub tbManager_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick
        Select Case e.Tool.Key
            Case "Quit"
                DialogResult = Windows.Forms.DialogResult.Cancel
                Close()

            Case "SaveandClose"
                DialogResult = Windows.Forms.DialogResult.OK
                Close()

            Case "ScreenRectangle"
                ' Hiding the caller's windows first keeps them out of the screenshot; if
                ' ParentForms was never set, only this form is hidden.
                If m_ParentForms IsNot Nothing Then
                    For Each form In m_ParentForms
                        form.Hide()
                    Next
                End If

                Me.Hide()

                ' Pumping messages and waiting 100 ms gives the hidden windows time to vanish from
                ' the screen before the copy; without this they can still show up in the capture.
                System.Windows.Forms.Application.DoEvents()
                System.Threading.Thread.Sleep(100)

                Dim screenBounds As Rectangle

                screenBounds = Screen.PrimaryScreen.Bounds

                Using screenShot As New Bitmap(screenBounds.Width, screenBounds.Height, Imaging.PixelFormat.Format32bppPArgb)

                    Using g As Graphics = Graphics.FromImage(screenShot)
                        ' Source and destination both start at 0,0 and the size is the primary
                        ' screen's bounds, so the bitmap maps one to one onto the primary screen's
                        ' pixels.
                        g.CopyFromScreen(0, 0, 0, 0, screenShot.Size)
                    End Using

                    Using mask As New frmImageCaptureMask(screenShot)
                        If mask.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            ' The mask builds its Image as a new bitmap, so it stays valid after
                            ' the Using block disposes screenShot.
                            pbImage.Image = mask.Image
                            Dim memoryStream As UnmanagedMemoryStream = My.Resources.Resources.ResourceManager.GetStream("Camera")

                            My.Computer.Audio.Play(memoryStream, AudioPlayMode.Background)
                        Else
                            ' A cancelled selection clears any earlier capture rather than keeping
                            ' it.
                            pbImage.Image = Nothing
                        End If
                    End Using
                End Using
                ' The windows are restored whether the selection was accepted or cancelled.
                If m_ParentForms IsNot Nothing Then
                    For Each form In m_ParentForms
                        form.Show()
                    Next
                End If

                Me.Show()
        End Select
    End Sub
End Class
