' Lets the user set a photo for a named record, either by grabbing a frame from video capture
' device 0 through the avicap32 and user32 calls declared below, or by importing an image file
' within a size limit. Display preloads the current photo and shows the form modally, and the
' caller reads the result back with GetImage. The capture path goes OpenPreviewWindow, then
' CaptureData through the clipboard, then ClosePreviewWindow, with all three sharing the hHwnd
' handle. The button enabled states track whether a preview is open.
Imports System.Runtime.InteropServices
Imports Tortenix.CoreV4.CoreFunctions

Public Class frmGetImage


#Region "Member Variables"

    ''' <summary>
    ''' Used both as the capture driver index and, converted to text, as the capture window's name.
    ''' </summary>
    Private iDevice As Integer = 0
    ''' <summary>
    ''' Capture messages are offsets from WM_USER (&amp;H400). For example, WM_CAP_DRIVER_CONNECT is
    ''' &amp;H400 + 10 = &amp;H40A.
    ''' </summary>
    Private Const WM_CAP As Short = &H400S

    Private Const WM_CAP_DRIVER_CONNECT As Integer = WM_CAP + 10
    Private Const WM_CAP_DRIVER_DISCONNECT As Integer = WM_CAP + 11
    Private Const WM_CAP_EDIT_COPY As Integer = WM_CAP + 30
    Private Const WM_CAP_SET_PREVIEW As Integer = WM_CAP + 50
    Private Const WM_CAP_SET_PREVIEWRATE As Integer = WM_CAP + 52
    Private Const WM_CAP_SET_SCALE As Integer = WM_CAP + 53
    Private Const WS_CHILD As Integer = &H40000000
    Private Const WS_VISIBLE As Integer = &H10000000
    Private Const SWP_NOMOVE As Short = &H2S
    Private Const SWP_NOSIZE As Short = 1
    Private Const SWP_NOZORDER As Short = &H4S
    Private Const HWND_BOTTOM As Short = 1
    ''' <summary>
    ''' Set by OpenPreviewWindow and reused by ClosePreviewWindow and CaptureData, so those two only
    ''' act on the most recently created preview.
    ''' </summary>
    Private hHwnd As Integer ' Handle to preview window
    Private NewPicture As Boolean = False

    Private m_isEventImage As Boolean      'A flag to indicate if it is for an event or the student profile picture

#End Region

#Region "Display Functions"

    ''' <summary>
    ''' The picture box holds the working image, so the existing photo is what GetImage returns if
    ''' the user neither captures nor imports.
    ''' </summary>
    Public Function Display(ByVal Name As String, ByVal Photo As Image) As DialogResult
        pbxPhoto.Image = Photo
        txtName.Text = Name
        btnStart.Focus()

        Return MyBase.ShowDialog()
    End Function

    ''' <summary>
    ''' A failed driver connection leaves the buttons in the idle state, so Capture and Stop stay
    ''' unavailable.
    ''' </summary>
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        If OpenPreviewWindow() = True Then
            btnStart.Enabled = False
            btnStopCapture.Enabled = True
            btnCapture.Enabled = True
        Else
            btnStart.Enabled = True
            btnStopCapture.Enabled = False
            btnCapture.Enabled = False
        End If
    End Sub

    Private Sub btnStopCapture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStopCapture.Click
        btnStart.Enabled = True
        btnStopCapture.Enabled = False
        btnCapture.Enabled = False
        ClosePreviewWindow()
    End Sub

    Private Sub btnCapture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCapture.Click
        ' If no bitmap reached the clipboard, CaptureData returns Nothing and the picture box is
        ' cleared.
        pbxPhoto.Image = CaptureData()
        ClosePreviewWindow()
        btnStart.Enabled = True
        btnStopCapture.Enabled = False
        btnCapture.Enabled = False
        NewPicture = False
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' btnStopCapture.Enabled is the only record of an open preview, so it decides whether the
        ' driver must be disconnected before the form closes.
        If btnStopCapture.Enabled Then ClosePreviewWindow()
        MyBase.Close()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        If btnStopCapture.Enabled Then ClosePreviewWindow()
        MyBase.Close()
    End Sub

    Private Function OpenPreviewWindow() As Boolean
        Dim lpszName As String
        Dim iHeight As Integer = pbxPhoto.Height
        Dim iWidth As Integer = pbxPhoto.Width

        ' Implicit Integer-to-String conversion, so device 0 gives the name "0".
        lpszName = iDevice

        ' The window is created at 128x96 as a child of the picture box. SetWindowPos later
        ' stretches it to the box's size once the driver is connected.
        hHwnd = capCreateCaptureWindowA(lpszName, WS_VISIBLE Or WS_CHILD, 0, 0, 128, CShort(96), pbxPhoto.Handle.ToInt32, 0)

        'Handles Connection to Driver
        If SendMessage(hHwnd, WM_CAP_DRIVER_CONNECT, iDevice, 0) Then
            'Set the preview scale
            SendMessage(hHwnd, WM_CAP_SET_SCALE, True, 0)
            'Set the preview rate (ms)
            SendMessage(hHwnd, WM_CAP_SET_PREVIEWRATE, 66, 0)
            'Start previewing the image
            SendMessage(hHwnd, WM_CAP_SET_PREVIEW, True, 0)
            'Resize window to fit in our picturebox
            SetWindowPos(hHwnd, HWND_BOTTOM, 0, 0, pbxPhoto.Width, pbxPhoto.Height, SWP_NOMOVE Or SWP_NOZORDER)
            ' SWP_NOMOVE and SWP_NOZORDER make SetWindowPos ignore the position and HWND_BOTTOM,
            ' so only the size changes. A preview rate of 66 ms is about 15 frames per second.
            Return True
        Else
            ' Removes the child window created above so that a failed connect leaves nothing over
            ' the picture box.
            DestroyWindow(hHwnd) 'Error Connecting to Device
            Return False
        End If
    End Function

    Private Sub ClosePreviewWindow()
        SendMessage(hHwnd, WM_CAP_DRIVER_DISCONNECT, iDevice, 0)
        DestroyWindow(hHwnd)
    End Sub

    Private Function CaptureData() As Image
        Dim image As Image

        ' The driver places the current frame on the system clipboard, replacing whatever the user
        ' had copied there.
        SendMessage(hHwnd, WM_CAP_EDIT_COPY, 0, 0)  'Copy into Clipboard

        Dim iDataObject As IDataObject = Clipboard.GetDataObject
        If iDataObject.GetDataPresent(GetType(System.Drawing.Bitmap)) Then
            image = CType(iDataObject.GetData(GetType(System.Drawing.Bitmap)), Image)
            ClosePreviewWindow()
            Return image
        Else
            Return Nothing
        End If
    End Function

    'Returns the image
    Public Function GetImage() As Image
        ' Holds whichever image was set last: the preloaded photo, a captured frame or an imported
        ' file.
        Return pbxPhoto.Image
    End Function

#End Region

#Region "Help Functions"

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Dim DialogResult = dlgOpenFile.ShowDialog()

        If DialogResult <> Windows.Forms.DialogResult.OK Then
            Return
        End If


        Try
            Using FileStream As New IO.FileStream(dlgOpenFile.FileName, IO.FileMode.Open, IO.FileAccess.Read)
            ' 262144 bytes is 256 KiB. Event images allow four times that, 1048576 bytes. The
            ' check is strict, so a file of exactly the limit is rejected.
            Dim MaxFileSize As Integer = 262144
            If m_isEventImage Then
                MaxFileSize = MaxFileSize * 4
            End If

            If FileStream.Length < MaxFileSize Then
                ' Image.FromStream needs its stream to stay open for as long as the image is used,
                ' so the picture box is given a copy and the stream can then be closed.
                Using loaded As Image = Image.FromStream(FileStream)
                    pbxPhoto.Image = New Bitmap(loaded)
                End Using
            Else
                Dim sMax As String = ""
                If m_isEventImage Then
                    sMax = "1MB"
                Else
                    sMax = "250kB"
                End If

                ' An oversized file leaves the current picture unchanged.
                ShowErrorMessage($"The file that you have selected it too large please make sure it is less that {sMax}.", "Photo")
            End If
            End Using
        Catch ex As Exception
            ' Any failure to open or decode the file is reported, and the existing picture is left
            ' in place.
            ShowErrorMessage(ex.Message, "Photo")
        End Try
    End Sub
    ''' <summary>
    ''' Constructor for loading the image box
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal isEventImage As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The flag set below chooses the larger import limit used in btnImport_Click.
        Me.Icon = Tortenix.CoreV4.StyleManager.Icon()

        ' Add any initialization after the InitializeComponent() call.
        m_isEventImage = isEventImage       'Set the flag for an event image

    End Sub

#End Region


#Region "Work horse functions"

    'Function To Create Capture Window
    Public Declare Function capCreateCaptureWindowA Lib "avicap32.dll" _
    (ByVal lpszWindowName As String, ByVal dwStyle As Int32, _
    ByVal x As Int32, ByVal y As Int32, ByVal nWidth As Int32, _
    ByVal nHeight As Int16, ByVal hWndParent As Int32, _
    ByVal nID As Int32) As Int32

    'Function to show status on the capture device
    Public Declare Function capGetDriverDescriptionA Lib "avicap32.dll" _
    (ByVal wDriver As Int16, ByVal lpszName As String, ByVal cbName As Int32, _
    ByVal lpszVer As String, ByVal cbVer As Int32) As Boolean

    'General message to send to the device
    Public Declare Function SendMessage Lib "user32" _
    Alias "SendMessageA" (ByVal hwnd As Int32, ByVal wMsg As Int32, _
    ByVal wParam As Int32, <MarshalAs(UnmanagedType.AsAny)> ByVal lParam As Object) As Int32

    ''' <summary>
    ''' The x, y and hWndInsertAfter arguments are ignored whenever the matching SWP flags are
    ''' passed, as OpenPreviewWindow does.
    ''' </summary>
    Public Declare Function SetWindowPos Lib "user32" _
    Alias "SetWindowPos" (ByVal hwnd As Int32, ByVal hWndInsertAfter As Int32, ByVal x As Int32, _
    ByVal y As Int32, ByVal cx As Int32, ByVal cy As Int32, _
    ByVal wFlags As Int32) As Int32

    ''' <summary>
    ''' Used both after a failed driver connect and when closing the preview.
    ''' </summary>
    Public Declare Function DestroyWindow Lib "user32" (ByVal hndw As Int32) As Boolean


#End Region


    ''' <summary>
    ''' Supplies the key string "GetImage" for this form through the inherited m_FunctionKey field.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "GetImage"
    End Sub
End Class
