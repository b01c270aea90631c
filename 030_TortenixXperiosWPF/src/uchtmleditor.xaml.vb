' Hosts a TinyMCE rich-text editor inside a WebView2 control and keeps its content in step with
' the bindable Html property. On the first Loaded the control creates a browser environment, loads
' the embedded page and listens for web messages. The page posts a ready marker once TinyMCE has
' initialised. After that it posts the whole document HTML after each change, key release, undo or
' redo. Host-to-page traffic goes through ExecuteScriptAsync calls to the page's
' setContentFromHost and setTagsFromHost functions, and HTML set before the ready marker arrives
' is held back and sent when it does. A flag set while the page's own edits are written into Html
' stops them being sent back into the editor.
Imports System.ComponentModel
Imports System.IO
Imports System.Text.Json
Imports System.Windows
Imports Microsoft.Web.WebView2.Core


Partial Public Class ucHTMLEditor
    Implements INotifyPropertyChanged

    'Notify Property Changed
    Public Shadows Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    'Controls Page initialised
    Private _isInitialised As Boolean = False
    ''' <summary>
    ''' Set only when the page posts its ready marker. Until then PushHtmlToEditor queues content
    ''' and PushTagsToEditor does nothing, because setContentFromHost is defined only inside
    ''' TinyMCE's setup callback.
    ''' </summary>
    Private _isEditorReady As Boolean = False
    ''' <summary>
    ''' Holds the latest Html value set before the editor was ready. Each earlier value is
    ''' overwritten, so only the newest content reaches the page.
    ''' </summary>
    Private _pendingHtml As String = Nothing
    ''' <summary>
    ''' True only while WebMessageReceived assigns Html, so the OnHtmlChanged callback that
    ''' assignment triggers synchronously skips pushing the same text back into TinyMCE.
    ''' </summary>
    Private _isUpdatingFromEditor As Boolean = False

    Private _isBusy As Boolean = True ' used to show isinprogress indicator
    ''' <summary>
    ''' Raises PropertyChanged on every set, even when the value is unchanged. It starts True and
    ''' goes False either when the editor reports ready or when initialisation fails.
    ''' </summary>
    Public Property IsBusy As Boolean
        Get
            Return _isBusy
        End Get
        Set(value As Boolean)
            _isBusy = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("IsBusy"))
        End Set
    End Property

    'Tiny MCE Editor
    Private ReadOnly TinyMceHtml As String = "<!DOCTYPE html>
<html dir='ltr'>
<head>
  <meta charset='utf-8'>
  <title>TinyMCE in WebView2</title>

  <script src='https://cdn.jsdelivr.net/npm/tinymce@6/tinymce.min.js'></script>

  <style>
    html, body {
      height: 100%;
      margin: 0;
      padding: 0;
    }

    #editor-container {
      height: 100%;
      display: flex;
      flex-direction: column;
    }

    .tox-tinymce {
      flex: 1 1 auto !important;
      height: 100% !important;
      border-radius: 0 !important;
      box-shadow: none !important;
    }

    .tox-toolbar,
    .tox-edit-area__iframe,
    .tox-statusbar {
      border-radius: 0 !important;
    }

    .placeholder-tag {
        background: #ffe9a8;
        padding: 2px 4px;
        border-radius: 3px;
        font-family: monospace;
        white-space: nowrap;
    }
  </style>
</head>
<body>
  <div id='editor-container'>
    <textarea id='editor'></textarea>
  </div>

  <script>
    let hostTags = [];

    // Host → JS: set available tags
    window.setTagsFromHost = function (tags) {
        hostTags = tags || [];
    };

    tinymce.init({
      selector: '#editor',

      /* TinyMCE 6 compatible plugin list */
      plugins: 'lists table link code advlist autolink image charmap insertdatetime',

      menubar: false,

      toolbar: [
        'undo redo | styles | fontfamily fontsize | insertTag | customHr',
        'bold italic underline strikethrough | forecolor backcolor | alignleft aligncenter alignright | bullist numlist | indent outdent | superscript subscript | table | link image | charmap | removeformat | code'
      ],

      height: '100%',
      resize: false,

      /* Paste behaviour */
      paste_as_text: false,
      paste_data_images: true,

      setup: function (editor) {

        /* Tags dropdown */
        editor.ui.registry.addMenuButton('insertTag', {
            text: 'Tags',
            fetch: function (callback) {
                const items = hostTags.map(t => ({
                    type: 'menuitem',
                    text: t,
                    onAction: function () {
                        editor.insertContent(
                            `<span data-tag='${t}' class='placeholder-tag' contenteditable='false'>&lt;${t}&gt;</span>`
                        );
                    }
                }));
                callback(items);
            }
        });

        /* Custom HR button */
        editor.ui.registry.addButton('customHr', {
          icon: 'horizontal-rule',
          tooltip: 'Insert horizontal line',
          onAction: function () {
            editor.insertContent('<hr />');
          }
        });

        /* Notify host when ready */
        editor.on('init', function () {
          const body = editor.getBody();
          if (body) {
            body.dir = 'ltr';
            body.style.direction = 'ltr';
            body.style.unicodeBidi = 'normal';
            body.style.textAlign = 'left';
          }

          if (window.chrome && window.chrome.webview) {
            window.chrome.webview.postMessage('__EDITOR_READY__');
          }
        });

        /* Host → Editor */
        window.setContentFromHost = function (html) {
          editor.setContent(html || '');
        };

        /* Editor → Host */
        const sendToHost = function () {
          const html = editor.getContent();
          if (window.chrome && window.chrome.webview) {
            window.chrome.webview.postMessage(html);
          }
        };

        editor.on('change keyup undo redo', sendToHost);
      }
    });
  </script>
</body>
</html>"

    ' Dependency Property
    Public Shared ReadOnly HtmlProperty As DependencyProperty =
        DependencyProperty.Register(
            "Html",
            GetType(String),
            GetType(ucHTMLEditor),
            New FrameworkPropertyMetadata("",
                                          FrameworkPropertyMetadataOptions.BindsTwoWayByDefault,
                                          AddressOf OnHtmlChanged))

    ''' <summary>
    ''' Two-way by default, so a binding receives every content update the page posts, which
    ''' includes one after each key release as well as on change, undo and redo.
    ''' </summary>
    Public Property Html As String
        Get
            Return GetValue(HtmlProperty)
        End Get
        Set(value As String)
            SetValue(HtmlProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' WPF calls this only when the new value differs from the old one, so assigning the same HTML
    ''' again sends nothing to the page. Otherwise PushHtmlToEditor sends or queues the value.
    ''' </summary>
    Private Shared Sub OnHtmlChanged(d As DependencyObject,
                                     e As DependencyPropertyChangedEventArgs)

        Dim editor = CType(d, ucHTMLEditor)
        editor.PushHtmlToEditor(CType(e.NewValue, String))

    End Sub

    ' Dependency Property for the TAGS Collection
    Public Shared ReadOnly TagsProperty As DependencyProperty =
        DependencyProperty.Register(
            "Tags",
             GetType(List(Of String)),
             GetType(ucHTMLEditor),
             New FrameworkPropertyMetadata(Nothing,
                                           FrameworkPropertyMetadataOptions.BindsTwoWayByDefault,
                                           AddressOf OnTagsChanged))
    ''' <summary>
    ''' On first read, a null value is replaced by a new empty list stored in the property, which
    ''' fires OnTagsChanged once. Adding items to the returned list changes no property value, so
    ''' the page sees them only when a new list is assigned or the editor becomes ready.
    ''' </summary>
    Public Property Tags As List(Of String)
        Get
            Dim result = CType(GetValue(TagsProperty), List(Of String))
            If result Is Nothing Then
                result = New List(Of String)
                SetValue(TagsProperty, result)
            End If
            Return result
        End Get

        Set(value As List(Of String))
            SetValue(TagsProperty, value)
        End Set
    End Property
    Private Shared Sub OnTagsChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim ucTemplateEditor = CType(d, ucHTMLEditor)
        ucTemplateEditor.PushTagsToEditor()
    End Sub


    ' HTML Editor  Visibility
    Public Shared ReadOnly IsEditorVisibleProperty As DependencyProperty =
    DependencyProperty.Register(
        "IsEditorVisible",
        GetType(Boolean),
        GetType(ucHTMLEditor),
        New FrameworkPropertyMetadata(
            True,
            FrameworkPropertyMetadataOptions.BindsTwoWayByDefault,
            AddressOf OnIsEditorVisibleChanged))

    Public Property IsEditorVisible As Boolean
        Get
            Return GetValue(IsEditorVisibleProperty)
        End Get
        Set(value As Boolean)
            SetValue(IsEditorVisibleProperty, value)
        End Set
    End Property

    Private Shared Sub OnIsEditorVisibleChanged(d As DependencyObject,
                                                e As DependencyPropertyChangedEventArgs)

        Dim editor = CType(d, ucHTMLEditor)
        editor.ApplyEditorVisibility(CType(e.NewValue, Boolean))

    End Sub

    ''' <summary>
    ''' Collapsed rather than Hidden, so the browser also gives up its layout space.
    ''' </summary>
    Private Sub ApplyEditorVisibility(isVisible As Boolean)

        EditorWebView.Visibility = If(isVisible, Visibility.Visible, Visibility.Collapsed)

    End Sub

    ' Text shown in the editor, for callers that name the content Text: it is put into Html.
    Public Shared ReadOnly TextProperty As DependencyProperty =
        DependencyProperty.Register(
            "Text",
            GetType(String),
            GetType(ucHTMLEditor),
            New FrameworkPropertyMetadata("", AddressOf OnTextChanged))

    Public Property Text As String
        Get
            Return GetValue(TextProperty)
        End Get
        Set(value As String)
            SetValue(TextProperty, value)
        End Set
    End Property

    Private Shared Sub OnTextChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        ' Works in one direction only: edits made in the page update Html but never Text. Because
        ' WPF compares values before the Html callback runs, setting Text to the current Html
        ' sends nothing.
        CType(d, ucHTMLEditor).Html = CType(e.NewValue, String)
    End Sub

    ' Folder of the editor's browser data; empty keeps the default folder under the local application data.
    Public Shared ReadOnly DataDirectoryPathProperty As DependencyProperty =
        DependencyProperty.Register("DataDirectoryPath", GetType(String), GetType(ucHTMLEditor), New FrameworkPropertyMetadata(""))

    Public Property DataDirectoryPath As String
        Get
            Return GetValue(DataDirectoryPathProperty)
        End Get
        Set(value As String)
            SetValue(DataDirectoryPathProperty, value)
        End Set
    End Property

    ' Name of the file the edited text belongs to, and the length of the field that holds it, as the caller gives them.
    Public Shared ReadOnly FileExtensionProperty As DependencyProperty =
        DependencyProperty.Register("FileExtension", GetType(String), GetType(ucHTMLEditor), New FrameworkPropertyMetadata(""))

    Public Property FileExtension As String
        Get
            Return GetValue(FileExtensionProperty)
        End Get
        Set(value As String)
            SetValue(FileExtensionProperty, value)
        End Set
    End Property

    Public Shared ReadOnly FieldLengthProperty As DependencyProperty =
        DependencyProperty.Register("FieldLength", GetType(Integer), GetType(ucHTMLEditor), New FrameworkPropertyMetadata(0))

    Public Property FieldLength As Integer
        Get
            Return GetValue(FieldLengthProperty)
        End Get
        Set(value As Integer)
            SetValue(FieldLengthProperty, value)
        End Set
    End Property

    ' --- Controls Page Loaded
    Private Async Sub UserControl_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded

        ' Loaded can fire again each time the control re-enters the visual tree, and this flag
        ' keeps the browser from being set up twice.
        If _isInitialised Then Return
        _isInitialised = True

        Try

            ' --- Define WebView2 Environment (Data Folder)
            Dim userDataFolder = IO.Path.Combine(
            Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData),
            "Tortenix.Xperios.WebView2")
            ' DataDirectoryPath is read only here, so changing it after a successful first Loaded
            ' has no effect.
            If Not String.IsNullOrEmpty(DataDirectoryPath) Then userDataFolder = DataDirectoryPath

            Dim env = Await CoreWebView2Environment.CreateAsync(Nothing, userDataFolder)

            ' --- Initialise the WebView2 using the Environment
            Await EditorWebView.EnsureCoreWebView2Async(env)

            '--- Listen for messages from TinyMCE (JS -> Host)
            AddHandler EditorWebView.CoreWebView2.WebMessageReceived, AddressOf WebMessageReceived

            '--- Load the TinyMCE HTML
            EditorWebView.NavigateToString(TinyMceHtml)

        Catch ex As Exception
            ' Clearing the flag lets the next Loaded event retry the whole setup, and clearing
            ' IsBusy stops a busy indicator from staying on after the error.
            _isInitialised = False
            IsBusy = False
            MessageBox.Show(ex.Message, "HTML Editor", MessageBoxButton.OK, MessageBoxImage.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Messages are plain strings: either the exact ready marker or the editor's full HTML as
    ''' returned by getContent.
    ''' </summary>
    Private Sub WebMessageReceived(sender As Object,
                               e As CoreWebView2WebMessageReceivedEventArgs)

        ' Read message as plain text
        Dim msg As String = e.TryGetWebMessageAsString()

        ' Check for the ready flag first
        If msg = "__EDITOR_READY__" Then
            _isEditorReady = True

            ' Editor is now fully ready — show the editor
            IsBusy = False

            ' Ensure tags are available to the editor
            PushTagsToEditor()

            ' Apply any pending HTML content
            If Not String.IsNullOrWhiteSpace(_pendingHtml) Then
                ' The queued value normally equals Html, since every Html change before readiness
                ' is copied into _pendingHtml. Blank content is not sent, which leaves TinyMCE's
                ' empty document as it is.
                PushHtmlToEditor(_pendingHtml)
            ElseIf Not String.IsNullOrWhiteSpace(Html) Then
                PushHtmlToEditor(Html)
            End If

            Return
        End If

        ' Otherwise treat the message as updated HTML from the editor
        ' Prevent recursion back into the editor
        _isUpdatingFromEditor = True
        Html = msg        ' Update the property so bindings are updated
        ' Cleared straight away, so later Html sets from bindings or code are pushed to the page
        ' again.
        _isUpdatingFromEditor = False

    End Sub

    ''' <summary>
    ''' The script is started but not awaited, so this returns before TinyMCE has replaced its
    ''' content.
    ''' </summary>
    Private Sub PushHtmlToEditor(html As String)

        ' If the update originated from the editor, do NOT push it back
        If _isUpdatingFromEditor Then Exit Sub

        ' If the editor is not ready yet, queue the HTML
        If EditorWebView.CoreWebView2 Is Nothing OrElse Not _isEditorReady Then
            ' A value stored here is sent by WebMessageReceived when the ready marker arrives.
            _pendingHtml = html
            Exit Sub
        End If

        ' Clear pending flag since we're applying it now
        _pendingHtml = Nothing

        ' Safely encode HTML as a JS string
        Dim jsonHtml As String = JsonSerializer.Serialize(html)

        ' Call the TinyMCE loader function
        Dim script As String =
        $"window.setContentFromHost && window.setContentFromHost({jsonHtml});"

        EditorWebView.CoreWebView2.ExecuteScriptAsync(script)

    End Sub

    Private Sub PushTagsToEditor()

        ' Tags are not queued: before the ready marker this returns at once, and
        ' WebMessageReceived calls it again when the editor is ready.
        If EditorWebView.CoreWebView2 Is Nothing OrElse Not _isEditorReady Then Exit Sub

        Dim jsonTags As String =
        JsonSerializer.Serialize(Tags)

        Dim script As String =
        $"window.setTagsFromHost && window.setTagsFromHost({jsonTags});"

        ' A list holding Name and Date is sent as ["Name","Date"]. The page stores it and builds
        ' the Tags menu items from it each time the menu opens, so a new list appears on the next
        ' open.
        EditorWebView.CoreWebView2.ExecuteScriptAsync(script)

    End Sub

End Class
