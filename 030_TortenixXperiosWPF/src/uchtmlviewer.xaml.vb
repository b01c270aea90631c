' Shows HTML read-only in a WebView2 control, using the same ready-and-queue pattern as the editor
' but with no content flowing back to the host. On the first Loaded it creates a browser
' environment in a fixed local application data folder, loads a small embedded page and listens
' for its messages. The page posts a ready marker as soon as its script runs. Until then Html
' changes are held in _pendingHtml, and afterwards each change replaces the innerHTML of the
' page's content div through setContentFromHost. Initialisation errors go only to trace output.
Imports System.IO
Imports System.Text.Json
Imports System.Windows
Imports Microsoft.Web.WebView2.Core

Partial Public Class ucHTMLViewer

    ''' <summary>
    ''' Prevents setup from running twice when Loaded fires more than once. It is cleared on failure
    ''' so a later Loaded retries.
    ''' </summary>
    Private _isInitialised As Boolean = False
    ''' <summary>
    ''' Set by the ready marker. Until then PushHtmlToViewer only records the value.
    ''' </summary>
    Private _isViewerReady As Boolean = False
    Private _pendingHtml As String = Nothing
    Private _isUpdatingFromViewer As Boolean = False

    ''' <summary>
    ''' Html is assigned to innerHTML, so its markup is rendered in the padded content div. The
    ''' ready message is posted inline while the page loads, not after any library initialises.
    ''' </summary>
    Private ReadOnly ViewerHtml As String = "<!DOCTYPE html>
<html>
<head>
<meta charset='utf-8'>
<title>HTML Viewer</title>

<style>
    body {
        margin: 0;
        padding: 10px;
        font-family: Segoe UI, sans-serif;
        overflow-y: auto;
    }
</style>

</head>
<body>

<div id='content'></div>

<script>

    // Host → Viewer
    window.setContentFromHost = function(html) {
        document.getElementById('content').innerHTML = html || '';
    };

    // Notify host that viewer is ready
    if (window.chrome && window.chrome.webview) {
        window.chrome.webview.postMessage('__VIEWER_READY__');
    }

</script>

</body>
</html>"


    Public Shared ReadOnly HtmlProperty As DependencyProperty =
        DependencyProperty.Register(
            "Html",
            GetType(String),
            GetType(ucHTMLViewer),
            New FrameworkPropertyMetadata("",
                                          FrameworkPropertyMetadataOptions.BindsTwoWayByDefault,
                                          AddressOf OnHtmlChanged))

    Public Property Html As String
        Get
            Return GetValue(HtmlProperty)
        End Get
        Set(value As String)
            SetValue(HtmlProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' WPF calls this only when Html actually changes. The new value is then pushed at once or
    ''' queued until the page is ready.
    ''' </summary>
    Private Shared Sub OnHtmlChanged(d As DependencyObject,
                                     e As DependencyPropertyChangedEventArgs)

        Dim viewer = CType(d, ucHTMLViewer)
        viewer.PushHtmlToViewer(CType(e.NewValue, String))

    End Sub

    Public Shared ReadOnly IsViewerVisibleProperty As DependencyProperty =
        DependencyProperty.Register(
            "IsViewerVisible",
            GetType(Boolean),
            GetType(ucHTMLViewer),
            New FrameworkPropertyMetadata(True,
                                          FrameworkPropertyMetadataOptions.BindsTwoWayByDefault,
                                          AddressOf OnIsViewerVisibleChanged))

    Public Property IsViewerVisible As Boolean
        Get
            Return GetValue(IsViewerVisibleProperty)
        End Get
        Set(value As Boolean)
            SetValue(IsViewerVisibleProperty, value)
        End Set
    End Property

    Private Shared Sub OnIsViewerVisibleChanged(d As DependencyObject,
                                                e As DependencyPropertyChangedEventArgs)

        Dim viewer = CType(d, ucHTMLViewer)
        viewer.ApplyViewerVisibility(CType(e.NewValue, Boolean))

    End Sub

    Private Sub ApplyViewerVisibility(isVisible As Boolean)

        ViewerWebView.Visibility =
            If(isVisible, Visibility.Visible, Visibility.Collapsed)

    End Sub

    ' --- Constructor
    Public Sub New()
        InitializeComponent()
    End Sub

    ' --- Control Loaded
    Private Async Sub UserControl_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded

        If _isInitialised Then Return
        _isInitialised = True

        Try

            ' Unlike the editor, this always uses the default folder. The name matches the
            ' editor's default, so both controls use the same browser data folder unless the
            ' editor is given a DataDirectoryPath.
            Dim userDataFolder = IO.Path.Combine(
                Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData),
                "Tortenix.Xperios.WebView2")

            Dim env = Await CoreWebView2Environment.CreateAsync(Nothing, userDataFolder)
            Await ViewerWebView.EnsureCoreWebView2Async(env)

            AddHandler ViewerWebView.CoreWebView2.WebMessageReceived, AddressOf WebMessageReceived
            ViewerWebView.NavigateToString(ViewerHtml)

        Catch ex As Exception
            _isInitialised = False
            ' The error is only traced, with no message box shown.
            System.Diagnostics.Trace.TraceError("HTML viewer initialisation failed: " & ex.ToString())
        End Try

    End Sub

    ' --- Viewer → Host
    Private Sub WebMessageReceived(sender As Object, e As CoreWebView2WebMessageReceivedEventArgs)

        Dim msg As String = e.TryGetWebMessageAsString()

        ' Any message other than this exact marker is ignored.
        If msg = "__VIEWER_READY__" Then
            _isViewerReady = True

            ' Sends the queued value, or Html if nothing was queued. Blank content is skipped
            ' because the div starts empty.
            If Not String.IsNullOrWhiteSpace(_pendingHtml) Then
                PushHtmlToViewer(_pendingHtml)
            ElseIf Not String.IsNullOrWhiteSpace(Html) Then
                PushHtmlToViewer(Html)
            End If
        End If

    End Sub

    ' --- Host → Viewer
    Private Sub PushHtmlToViewer(html As String)

        If _isUpdatingFromViewer Then Exit Sub

        If ViewerWebView.CoreWebView2 Is Nothing OrElse Not _isViewerReady Then
            _pendingHtml = html
            Exit Sub
        End If

        _pendingHtml = Nothing

        ' The value is encoded as a JSON string literal so quotes, line breaks and angle brackets
        ' survive inside the script. Nothing becomes null, which the page renders as an empty div.
        Dim jsonHtml As String = JsonSerializer.Serialize(html)

        Dim script As String =
        $"window.setContentFromHost && window.setContentFromHost({jsonHtml});"

        ViewerWebView.CoreWebView2.ExecuteScriptAsync(script)

    End Sub

End Class
