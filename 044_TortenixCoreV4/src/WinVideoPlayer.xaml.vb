' Shows a video in a draggable window. Display takes the last path segment of a URL, wraps it in
' an HTML page holding a Flash object and embed pair, loads that page into the WebBrowser and
' shows the window. Dragging stores the press point and shifts the window by the cursor's offset
' from it; closing blanks and disposes the browser.
Imports System.ComponentModel

Public Class winVideoPlayer
    Dim MouseDownPos As System.Windows.Point
    Dim OffsetX As Integer
    Dim OffsetY As Integer
    ''' <summary>
    ''' display video from youtube for now
    ''' need to use the youtube id
    ''' </summary>
    ''' <param name="url"></param>
    Public Sub Display(ByVal url As String)
        '
        Dim idx As Integer = url.LastIndexOf("/")
        Dim youtubeid = Mid(url, idx + 2)
        '
        Dim msg = Convert.ToString("<!DOCTYPE html PUBLIC "" -//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"" >" & vbCrLf)
        ' This mark-of-the-web comment makes the control treat the page as coming from the named
        ' site; the parenthesized count is the URL's length, 22 here.
        msg += "<!-- saved from url=(0022)http://www.youtube.com -->" & vbCrLf
        msg += "<html><body scroll=""no"" leftmargin=""0px"" topmargin=""0px"" marginwidth=""0px"" marginheight=""0px"" >" & vbCrLf
        msg += GetYouTubeScript(youtubeid)
        msg += "</body></html>" & vbCrLf


        Me.WebBrowser.NavigateToString(msg)
        Me.Show()
    End Sub

    ''' <summary>
    ''' The id is inserted unescaped into both the movie param and the embed src, and both sizes are
    ''' fixed at 640 by 480.
    ''' </summary>
    Private Function GetYouTubeScript(id As String) As String

        Dim result As String = "<object width='640' height='480'> " & vbCrLf
        result += Convert.ToString("<param name='movie' value='http://www.youtube.com/v/") & id & "'></param> " & vbCrLf
        result += Convert.ToString("<param name='allowFullScreen' value='true'></param> ") & vbCrLf
        result += Convert.ToString("<param name='allowscriptaccess' value='always'></param> ") & vbCrLf
        result += Convert.ToString("<embed src='http://www.youtube.com/v/") & id & "' "
        result += Convert.ToString("type='application/x-shockwave-flash' allowscriptaccess='always' ")
        result += Convert.ToString("allowfullscreen='true' width='640' height='480'> ") & vbCrLf

        result += Convert.ToString("</embed></object>") & vbCrLf

        Return result
    End Function

    Private Sub winVideoPlayer_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing

        ' Navigating away first unloads the player page before the control is disposed.
        Me.WebBrowser.Navigate("about:blank")
        Me.WebBrowser.Dispose()
    End Sub

    Private Sub winVideoPlayer_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles Me.MouseDown
        'set drag pos
        MouseDownPos = e.GetPosition(Me)
    End Sub

    ''' <summary>
    ''' After each shift the cursor is back at MouseDownPos relative to the window, so the grab
    ''' point stays under the cursor.
    ''' </summary>
    Private Sub winVideoPlayer_MouseMove(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles Me.MouseMove
        If e.LeftButton = System.Windows.Input.MouseButtonState.Pressed Then

            Dim mouseMoveHander As System.Windows.Point = e.GetPosition(Me)
            Me.Left += (mouseMoveHander.X - MouseDownPos.X)
            Me.Top += (mouseMoveHander.Y - MouseDownPos.Y)

        End If
    End Sub

    Private Sub Button_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        ' Close raises Closing, so the browser is blanked and disposed by winVideoPlayer_Closing.
        Close()
    End Sub
End Class
