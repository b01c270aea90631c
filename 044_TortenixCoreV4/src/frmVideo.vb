' Plays a YouTube video in a modal window: Display takes the text after the URL's last slash as
' the video id, wraps the player markup from GetYouTubeScript in a bare HTML page, loads it into
' WebBrowser1 and then shows the form.
Option Strict Off
Imports System.Windows.Forms
Imports System.Object
Public Class frmVideo

    ''' <summary>
    ''' Blocks until the dialog is closed.
    ''' </summary>
    Public Sub Display(ByVal url As String)

        ' LastIndexOf is zero-based and Mid is one-based, so +2 starts just after the slash:
        ' "a/b/xyz" gives 3, then Mid(url, 5) = "xyz"; with no slash, -1 gives Mid(url, 1), the
        ' whole string.
        Dim lcPos As Integer = url.LastIndexOf("/")
        Dim lcUrl As String = Mid(url, lcPos + 2)


        Dim lcHTML As String = Convert.ToString("<!DOCTYPE html PUBLIC "" -//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"" >" & vbCrLf & _
                   "<!-- saved from url=(0022)http://www.youtube.com -->" & vbCrLf & _
                   "<html><body scroll=""no"" leftmargin=""0px"" topmargin=""0px"" marginwidth=""0px"" marginheight=""0px"" >" & vbCrLf) & _
        GetYouTubeScript(lcUrl) & "</body></html>" & vbCrLf

        ' The page is assigned before ShowDialog, which does not return until the form closes.
        Me.WebBrowser1.DocumentText = lcHTML
        Me.ShowDialog()
    End Sub

    Private Function GetYouTubeScript(ByVal id As String) As String
        ' The same id goes into both the movie param and the embed src, each sized 640 by 480.
        Dim lcScript As String = "<object width='640' height='480'> " & vbCrLf
        lcScript = lcScript + Convert.ToString("<param name='movie' value='http://www.youtube.com/v/") + id + "'></param> " & vbCrLf
        lcScript = lcScript + Convert.ToString("<param name='allowFullScreen' value='true'></param> ") & vbCrLf
        lcScript = lcScript + Convert.ToString("<param name='allowscriptaccess' value='always'></param> ") & vbCrLf
        lcScript = lcScript + Convert.ToString("<embed src='http://www.youtube.com/v/") + id + "' "
        lcScript = lcScript + Convert.ToString("type='application/x-shockwave-flash' allowscriptaccess='always' ")
        lcScript = lcScript + Convert.ToString("allowfullscreen='true' width='640' height='480'> ") & vbCrLf
        lcScript = lcScript + Convert.ToString("</embed></object>") & vbCrLf
        GetYouTubeScript = lcScript
    End Function
End Class
