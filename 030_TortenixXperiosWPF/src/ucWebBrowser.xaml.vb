' Hosts the WebView2 control WB2, which shows either a page at an address or a raw HTML string,
' depending on which property was set last. A URI change sets WB2.Source directly. An HTML change
' first awaits core initialization, then loads the string from memory or, when it is large, from a
' temporary file that is deleted on the next HTML change. Both paths reset
' InitialNavigationCompleted. The navigation handler uses that flag to let the content load pass
' and, when OpenLinksInNewWindow is on, to send later http, https or mailto navigations to the
' shell.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Microsoft.Web.WebView2.Core
Imports Tortenix.Xperios.ViewModels
Imports System.IO
Imports System.Text.Json
Imports System.Windows.Interop
Imports Microsoft.Web.WebView2.Wpf

Public Class ucWebBrowser
    Inherits UserControl
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' False until the first navigation after a new URI or HTML has been allowed through.
    ''' CoreWebView2_Navigate uses it to tell the content load apart from later link clicks.
    ''' </summary>
    Private Property InitialNavigationCompleted As Boolean

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

    End Sub
    Public Shared ReadOnly URIProperty As DependencyProperty = DependencyProperty.Register(NameOf(URI), GetType(String), GetType(ucWebBrowser), New PropertyMetadata(String.Empty, AddressOf URIPropertyChanged))
    Public Property URI As String
        Get
            Return GetValue(URIProperty)

        End Get
        Set(value As String)
            SetValue(URIProperty, value)
        End Set

    End Property
    Private Shared Sub URIPropertyChanged(ByVal d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim uc As ucWebBrowser = CType(d, ucWebBrowser)
        uc.OnURIPropertyChanged(e)
    End Sub
    ''' <summary>
    ''' An empty address loads about:blank. Any other value must parse as an absolute URI, or the
    ''' Uri constructor throws.
    ''' </summary>
    Protected Sub OnURIPropertyChanged(ByVal e As DependencyPropertyChangedEventArgs)
        InitialNavigationCompleted = False
        If e.NewValue = "" Then
            WB2.Source = New Uri("about:blank")
        Else
            WB2.Source = New Uri(CType(e.NewValue, String))
        End If
    End Sub

    Public Shared ReadOnly HTMLProperty As DependencyProperty = DependencyProperty.Register(NameOf(HTML), GetType(String), GetType(ucWebBrowser), New PropertyMetadata(String.Empty, AddressOf HTMLPropertyChanged))
    Public Property HTML As String
        Get
            Return GetValue(HTMLProperty)

        End Get
        Set(value As String)
            SetValue(HTMLProperty, value)
        End Set

    End Property
    ''' <summary>
    ''' Set after the first successful EnsureCoreWebView2Async, so later HTML changes skip that
    ''' wait.
    ''' </summary>
    Private WebView2Initialised As Boolean = False
    ''' <summary>
    ''' Path of the temporary file behind the large HTML page being shown, or Nothing when the
    ''' content came from a string.
    ''' </summary>
    Private LastTempFile As String = Nothing
    Private Shared Sub HTMLPropertyChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim uc As ucWebBrowser = CType(d, ucWebBrowser)
        uc.OnHTMLPropertyChangedAsync(e)
    End Sub
    ''' <summary>
    ''' As an Async Sub, this returns to the property callback before navigation happens. Exceptions
    ''' from initialization, file I/O or navigation are caught and dropped.
    ''' </summary>
    Protected Async Sub OnHTMLPropertyChangedAsync(ByVal e As DependencyPropertyChangedEventArgs)
        Try
            If Not WebView2Initialised Then
                ' NavigateToString needs CoreWebView2 to exist, so initialization is awaited
                ' before the first string load.
                Await WB2.EnsureCoreWebView2Async()
                WebView2Initialised = True
            End If
            InitialNavigationCompleted = False
            ' The previous large-HTML file is deleted before new content loads. A failed delete is
            ' ignored, and the path is cleared anyway.
            If LastTempFile IsNot Nothing Then
                Try
                    File.Delete(LastTempFile)
                Catch ex As Exception
                End Try
                LastTempFile = Nothing
            End If
            If String.IsNullOrEmpty(e.NewValue) Then
                ' Optionally, show a blank page or a message
                Dim blankHtml = "<!DOCTYPE html><html><body></body></html>"
                WB2.NavigateToString(blankHtml)
            Else
                ' Check for large content
                If e.NewValue.Length > 1000000 Then ' 1MB threshold
                    ' Write large HTML to a temp file
                    Dim tempFile As String = Path.Combine(Path.GetTempPath(), "wb2_large_" & Guid.NewGuid().ToString() & ".html")
                    ' Length counts characters. A 1,500,000-character page, for example, is
                    ' written as UTF-8 to a GUID-named file in the temp folder and opened by file
                    ' URI.
                    File.WriteAllText(tempFile, e.NewValue, System.Text.Encoding.UTF8)
                    LastTempFile = tempFile
                    WB2.Source = New Uri(tempFile)
                Else
                    ' Use NavigateToString for smaller content
                    WB2.NavigateToString(CType(e.NewValue, String))
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Shared ReadOnly OpenLinksInNewWindowProperty As DependencyProperty = DependencyProperty.Register(NameOf(OpenLinksInNewWindow), GetType(Boolean), GetType(ucWebBrowser), New PropertyMetadata(False, AddressOf OpenLinksInNewWindowPropertyChanged))
    Public Property OpenLinksInNewWindow As Boolean
        Get
            Return GetValue(OpenLinksInNewWindowProperty)

        End Get
        Set(value As Boolean)
            SetValue(OpenLinksInNewWindowProperty, value)
        End Set

    End Property
    Private Shared Sub OpenLinksInNewWindowPropertyChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim uc As ucWebBrowser = CType(d, ucWebBrowser)
        uc.OnOpenLinksInNewWindowPropertyChanged(e)
    End Sub
    Protected Sub OnOpenLinksInNewWindowPropertyChanged(ByVal e As DependencyPropertyChangedEventArgs)

    End Sub
    Public ReadOnly Property UseWebView2 As Boolean
        Get
            Return XperiosViewModel.WEBView2Installed
        End Get
    End Property
    ''' <summary>
    ''' With OpenLinksInNewWindow off, nothing is cancelled. With it on, the first navigation after
    ''' a URI or HTML change passes and sets the flag, and each later one is cancelled. For example,
    ''' after HTML is set, the NavigateToString load passes; a following https click is cancelled
    ''' and opened by the shell, while a file: target is only cancelled.
    ''' </summary>
    Public Sub CoreWebView2_Navigate(sender As Object, e As CoreWebView2NavigationStartingEventArgs)
        If WB2.IsLoaded AndAlso OpenLinksInNewWindow Then
            If InitialNavigationCompleted Then
                e.Cancel = True
                Dim target As Uri = Nothing
                If System.Uri.TryCreate(e.Uri, UriKind.Absolute, target) AndAlso IsExternalLinkScheme(target) Then
                    ' Process.Start runs on the application's dispatcher thread, and Invoke blocks
                    ' this handler until it returns.
                    Application.Current.Dispatcher.Invoke(Sub()
                                                              Dim psi As New System.Diagnostics.ProcessStartInfo()
                                                              psi.UseShellExecute = True
                                                              psi.FileName = target.AbsoluteUri
                                                              System.Diagnostics.Process.Start(psi)
                                                          End Sub)
                End If

            End If
            InitialNavigationCompleted = True
        End If
    End Sub

    ''' <summary>
    ''' Accepts only the http, https and mailto schemes.
    ''' </summary>
    Private Shared Function IsExternalLinkScheme(target As Uri) As Boolean
        Return target.Scheme = System.Uri.UriSchemeHttp OrElse
               target.Scheme = System.Uri.UriSchemeHttps OrElse
               target.Scheme = System.Uri.UriSchemeMailto
    End Function

End Class
