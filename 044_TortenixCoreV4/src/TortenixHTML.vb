' Hosts an HTML editor with three tab views: a WebBrowser document kept in design mode ("Design"),
' a RichTextBox holding raw markup ("HTML"), and a hidden text box used by the spell checker. The
' host must call BuildRibbon first, which merges this control's toolbars into its ribbon tabs.
' After that, host ribbon clicks are passed to RibbonToolClick, which runs browser edit commands
' or RichTextBox operations depending on the selected tab, while SetMenu and SetMenuTools push the
' caret's formatting and the command states back into the ribbon. Assigning Html stores the markup
' and navigates to about:blank; webBrowser1_DocumentCompleted then writes the stored markup into
' the fresh document and takes the mshtml interface and mouse handlers again. Edits set Modified,
' which flags a pending sync and raises HTMLChanged, and SyncHTML later copies the current tab's
' content into the other view when tabs change or the control validates.
Imports Infragistics.Win.UltraWinSpellChecker
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win
Public Class TortenixHTML

#Region " Variables "
    ''' <summary>
    ''' mshtml view of the browser's current document, used for designMode, selection ranges and
    ''' queryCommand calls. Each navigation creates a new document, so DocumentCompleted replaces
    ''' this reference every time.
    ''' </summary>
    Private doc As mshtml.IHTMLDocument2
    Private updatingFontName As Boolean = False
    Private updatingFontSize As Boolean = False
    ''' <summary>
    ''' Becomes True only at the end of the runtime branch of the constructor. Until then, Modified
    ''' neither flags a sync nor raises HTMLChanged, and SyncHTML does nothing.
    ''' </summary>
    Private ControlInitialised As Boolean = False
    ''' <summary>
    ''' Markup waiting between the Html setter and DocumentCompleted, which writes it into the new
    ''' document. It is never cleared, so every later completed navigation writes it again.
    ''' </summary>
    Private newHTML As String = ""
    ''' <summary>
    ''' Host callback assigned only by BuildRibbon. It is invoked late-bound with a single argument,
    ''' the suffix followed by "mnuPopup", to show the host's context menu.
    ''' </summary>
    Private m_dShowPopupMenu As [Delegate]
    ''' <summary>
    ''' Prefix joined to every tool key and ribbon group key looked up by this control, such as the
    ''' suffix followed by "Bold" or "Library". It is set by BuildRibbon.
    ''' </summary>
    Private m_Suffix As String
    Private m_SpellCheckingMode As SpellCheckingMode = SpellCheckingMode.Manual
    Private m_ShowTextLibrary As Boolean ' Changing the design environment to an HTML view
    Private m_ShowFieldOptions As Boolean ' Changing the design environment to an HTML view
    Private ParentHTMLRibbonTab As RibbonTab ' Changing the design environment to an HTML view
    Private ParentDataRibbonTab As RibbonTab ' Changing the design environment to an HTML view
    ''' <summary>
    ''' Set by Modified and cleared only inside SyncHTML. It decides whether a tab change or
    ''' validation copies content between the Design and HTML views.
    ''' </summary>
    Private DesignAndHTMLSyncRequired As Boolean = False  ' Changing the design environment to an HTML view
    ''' <summary>
    ''' True while SetMenu writes values into the ribbon tools. RibbonToolClick returns True at once
    ''' while it is set, so those updates are not treated as user clicks.
    ''' </summary>
    Private inMenuSetup As Boolean = False
    ''' <summary>
    ''' Raised to True only for the length of tools that open a dialog: print, colour, font, spell
    ''' check, image and import.
    ''' </summary>
    Private isProcessingTool As Boolean
    ''' <summary>
    ''' Text list given to LoadPredefinedText, held next to the abbreviation captions that it turns
    ''' into tools.
    ''' </summary>
    Private m_TextList As List(Of String)
    Private LastSelectedRibbonTab As RibbonTab
    Private IgnoreNextPaste As Boolean = False
    ''' <summary>
    ''' Reset to False by each DocumentCompleted so that SuperFocus attaches contentEditable and the
    ''' double-click handler once to each new body.
    ''' </summary>
    Private BodyHandlersDefined As Boolean

    Private Const Fontsizes As String = "8px,10px,12px,18px,24px,36px,48px"
#End Region

#Region " Event "
    ''' <summary>
    ''' Raised through the Modified setter, only after initialisation and only for True. This
    ''' includes every RichTextBox text change and most keystrokes in the browser.
    ''' </summary>
    Public Event HTMLChanged(ByVal sender As Object, ByVal e As System.EventArgs)
#End Region

     
#Region " Properties "
    <System.ComponentModel.Browsable(True)> _
    Public Property ShowTextLibrary() As Boolean
        Get
            Return m_ShowTextLibrary
        End Get
        Set(ByVal Value As Boolean)
            ' The value is always stored. The Library group is toggled only once BuildRibbon has
            ' supplied the HTML tab, and BuildRibbon then forces the value to False.
            m_ShowTextLibrary = Value

            If Not ParentHTMLRibbonTab Is Nothing Then
                ParentHTMLRibbonTab.Groups(m_Suffix & "Library").Visible = m_ShowTextLibrary
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
  Public Property ShowFieldOptions() As Boolean
        Get
            Return m_ShowFieldOptions
        End Get
        Set(ByVal Value As Boolean)
            ' Before BuildRibbon, for example in the constructor, only the field is set. Once a
            ' data tab exists, the suffix "Fields" group follows the value.
            m_ShowFieldOptions = Value

            If Not ParentDataRibbonTab Is Nothing Then
                ParentDataRibbonTab.Groups(m_Suffix & "Fields").Visible = m_ShowFieldOptions
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read in DocumentCompleted to decide whether the incoming markup's images are converted to
    ''' system images, to inline images, or left alone (None).
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    Public Property ProcessInlineImages() As ProcessInlineImages = Tortenix.CoreV4.ProcessInlineImages.None

    <System.ComponentModel.Browsable(False)> _
    Public Property Html() As String
        Get
            Return WebBrowser1.DocumentText

        End Get
        Set(ByVal Value As String)
            ' Design mode is switched off before navigating; DocumentCompleted switches it back on
            ' for the new document.
            doc.designMode = "Off"
            Me.newHTML = Value
            ' Navigating to about:blank creates an empty document, and its DocumentCompleted event
            ' is where newHTML is actually written.
            Me.WebBrowser1.Navigate("about:blank")
            ' Processes pending window messages so that the blank navigation can complete before
            ' the setter returns.
            Application.DoEvents()
            ' The raw view gets the same markup. Assigning RichTextBox.Text raises TextChanged
            ' when the text differs, which sets Modified and so raises HTMLChanged.
            RichTextBox.Text = newHTML

        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property DocumentTitle() As String
        Get
            Return Me.WebBrowser1.DocumentTitle
        End Get
    End Property

    Public ReadOnly Property PlainText() As String
        Get
            ' Syncs first so that pending raw-markup edits reach the browser when the HTML tab is
            ' current. The body's InnerText is then read, and Nothing is returned as an empty
            ' string.
            Me.SyncHTML()
            If Me.Document.Body.InnerText Is Nothing Then
                Return ""
            Else
                Return Me.Document.Body.InnerText
            End If
        End Get

    End Property

    ''' <summary>
    ''' Set by ImportHTML to the chosen file's folder with a trailing backslash. That folder is the
    ''' base used to turn relative image URLs into absolute ones.
    ''' </summary>
    Public Property HTMLFileLocation() As String = ""

    Public WriteOnly Property Modified() As Boolean
        Set(ByVal Value As Boolean)
            ' Assigning False has no effect. The sync flag can be cleared only by SyncHTML.
            If ControlInitialised = True Then
                If Value = True Then
                    DesignAndHTMLSyncRequired = True
                    RaiseEvent HTMLChanged(Me, New System.EventArgs)
                End If
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Creates an empty document in design mode. Event wiring, menu building and the initialised
    ''' flag are applied only when LicenseManager reports runtime use, so a designer instance stays
    ''' passive.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        WebBrowser1.DocumentText = "<html><body></body></html>"
        ' The DOM is read immediately after DocumentText is assigned; DocumentCompleted takes it
        ' again from each new document.
        doc = TryCast(WebBrowser1.Document.DomDocument, mshtml.IHTMLDocument2)
        doc.designMode = "On"

        If System.ComponentModel.LicenseManager.UsageMode = System.ComponentModel.LicenseUsageMode.Runtime Then

            AddHandler Me.tcEditor.SelectedTabChanging, AddressOf Me.tcEditor_SelectedTabChanging
            AddHandler WebBrowser1.GotFocus, AddressOf webBrowser1_GotFocus
            AddHandler WebBrowser1.PreviewKeyDown, AddressOf Body_PreviewKeyDown
            ' These three handlers belong to the initial document. DocumentCompleted removes and
            ' re-adds them on each later document.
            AddHandler WebBrowser1.Document.ContextMenuShowing, AddressOf Document_ContextMenuShowing
            AddHandler WebBrowser1.Document.MouseDown, AddressOf Document_MouseDown
            AddHandler WebBrowser1.Document.MouseUp, AddressOf Document_MouseUp
            AddHandler WebBrowser1.DocumentCompleted, AddressOf webBrowser1_DocumentCompleted

            ' Uses this control's own toolbars manager, so it can run before BuildRibbon.
            Call BuildSpecialFieldMenus()
            ' ParentDataRibbonTab is still Nothing here, so only the field changes.
            Me.ShowFieldOptions = False
            ' Set last so that none of the setup above raises HTMLChanged.
            ControlInitialised = True
        End If
    End Sub

#Region " Functions "

#Region " Public "
    ''' <summary>
    ''' Merges toolbar 0 of this control's manager into the host HTML tab, and toolbar 1 into the
    ''' data tab when one is given. It hides the local toolbar, hides the plain-text, library and
    ''' field groups, and fills the font combos from the host manager. The combo setup looks tools
    ''' up by suffixed key, so it has to follow the merge. Each call adds another ToolValueChanged
    ''' handler on the host manager.
    ''' </summary>
    Public Sub BuildRibbon(ByVal Suffix As String, ByVal HTMLRibbonTab As RibbonTab, ByVal DataRibbonTab As RibbonTab, ByVal dShowPopupMenu As [Delegate])
        m_dShowPopupMenu = dShowPopupMenu
        m_Suffix = Suffix
        ParentHTMLRibbonTab = HTMLRibbonTab

        ParentDataRibbonTab = DataRibbonTab

        Call CoreFunctions.MergeRibbon(m_Suffix, HTMLRibbonTab, Me.tbManager, 0)

        ParentDataRibbonTab = DataRibbonTab
        If Not ParentDataRibbonTab Is Nothing Then Call CoreFunctions.MergeRibbon(m_Suffix, DataRibbonTab, Me.tbManager, 1)

        ' The merged tools now live in the host ribbon, so the control's own copy of the first
        ' toolbar is hidden.
        Me.tbManager.Toolbars(0).Visible = False
        ' The PlainText group is shown only while the HTML tab is selected (see
        ' tcEditor_SelectedTabChanging).
        ParentHTMLRibbonTab.Groups(m_Suffix & "PlainText").Visible = False
        Me.ShowTextLibrary = False
        Me.ShowFieldOptions = False

        ' Add Items to combo boxes
        Call Me.SetupFontComboBox()
        Call Me.SetupFontSizeComboBox()
        ' The handler goes on the host manager because the merged combo tools raise their value
        ' changes there.
        AddHandler ParentHTMLRibbonTab.Ribbon.ToolbarsManager.ToolValueChanged, AddressOf tbManager_ToolValueChanged

    End Sub

    ''' <summary>
    ''' Returns True when the click was handled here and False otherwise. It dispatches first on the
    ''' selected tab key: "Design" uses browser ExecCommand calls and "HTML" uses RichTextBox
    ''' methods. Keys not matched there, and any key on another tab, fall through to the import and
    ''' data-field checks below. Every browser edit sets Modified and then calls SetMenuTools to
    ''' refresh the Undo, Redo, Cut, Copy and Paste states.
    ''' </summary>
    Public Function RibbonToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        If inMenuSetup = True Then Return True

        Select Case Me.tcEditor.SelectedTab.Key

            Case "Design"
                Select Case e.Tool.Key
                    Case m_Suffix & "Print"
                        isProcessingTool = True
                        ' With showUI True the browser shows its own print dialog.
                        Me.WebBrowser1.Document.ExecCommand("Print", True, Nothing)
                        isProcessingTool = False

                        Return True

                    Case m_Suffix & "Cut"
                        Me.WebBrowser1.Document.ExecCommand("Cut", False, Nothing)
                        Me.Modified = True
                        Call SetMenuTools()
                        Return True

                    Case m_Suffix & "Copy"
                        ' Copying leaves the document unchanged, so Modified is not set.
                        Me.WebBrowser1.Document.ExecCommand("Copy", False, Nothing)
                        Return True

                    Case m_Suffix & "Paste"
                        ' Body_PreviewKeyDown sends Ctrl+V through this case while Ctrl is held.
                        ' In that case the Paste command is skipped and only Modified and the tool
                        ' refresh run.
                        If My.Computer.Keyboard.CtrlKeyDown = False Then Me.WebBrowser1.Document.ExecCommand("Paste", False, Nothing)
                        Me.Modified = True
                        Call SetMenuTools()
                        Return True

                    Case m_Suffix & "Undo"
                        Me.WebBrowser1.Document.ExecCommand("Undo", False, Nothing)
                        Me.Modified = True
                        Call SetMenuTools()
                        Return True

                    Case m_Suffix & "Redo"
                        Me.WebBrowser1.Document.ExecCommand("Redo", False, Nothing)
                        Me.Modified = True
                        Call SetMenuTools()
                        Return True

                    Case m_Suffix & "Bold"
                        Me.WebBrowser1.Document.ExecCommand("Bold", False, Nothing)
                        Me.Modified = True
                        Call SetMenuTools()
                        Return True

                    Case m_Suffix & "Underline"
                        Me.WebBrowser1.Document.ExecCommand("Underline", False, Nothing)
                        Me.Modified = True
                        Call SetMenuTools()
                        Return True

                    Case m_Suffix & "Italic"
                        Me.WebBrowser1.Document.ExecCommand("Italic", False, Nothing)
                        Me.Modified = True
                        Call SetMenuTools()
                        Return True

                    Case m_Suffix & "FontColor"
                        isProcessingTool = True
                        If Me.ColorDialog1.ShowDialog() <> DialogResult.Cancel Then
                            ' The colour is written as a hex triplet. For example, R=255, G=128,
                            ' B=0 gives "#FF8000".
                            Me.WebBrowser1.Document.ExecCommand("FORECOLOR", False, String.Format("#{0:X2}{1:X2}{2:X2}", Me.ColorDialog1.Color.R, Me.ColorDialog1.Color.G, Me.ColorDialog1.Color.B))
                            Me.Modified = True
                            Call SetMenuTools()
                        End If
                        isProcessingTool = False
                        Return True

                    Case m_Suffix & "Font"
                        isProcessingTool = True
                        If Me.FontDialog1.ShowDialog() = DialogResult.OK Then
                            Me.WebBrowser1.Document.ExecCommand("FontName", False, Me.FontDialog1.Font.FontFamily.Name)
                            ' The dialog's point size is mapped to an HTML size step from 1 to 7.
                            ' For example, 11pt gives 3 and 20pt gives 5.
                            Me.WebBrowser1.Document.ExecCommand("FontSize", False, PointsToSizeStep(Me.FontDialog1.Font.SizeInPoints))
                            Me.Modified = True
                            Call Me.SetMenuTools()
                        End If
                        isProcessingTool = False
                        Return True

                    Case m_Suffix & "IncreaseIndent"
                        Me.WebBrowser1.Document.ExecCommand("Indent", False, Nothing)
                        Me.Modified = True
                        Call SetMenuTools()
                        Return True

                    Case m_Suffix & "DecreaseIndent"
                        Me.WebBrowser1.Document.ExecCommand("Outdent", False, Nothing)
                        Me.Modified = True
                        Call SetMenuTools()
                        Return True

                    Case m_Suffix & "OrderedList"
                        Me.WebBrowser1.Document.ExecCommand("InsertOrderedList", False, Nothing)
                        Me.Modified = True
                        Call SetMenuTools()
                        Return True

                    Case m_Suffix & "UnorderedList"
                        Me.WebBrowser1.Document.ExecCommand("InsertUnorderedList", False, Nothing)
                        Me.Modified = True
                        Call SetMenuTools()
                        Return True

                    Case m_Suffix & "AlignLeft"
                        Me.WebBrowser1.Document.ExecCommand("JustifyLeft", False, Nothing)
                        Me.Modified = True
                        Call SetMenuTools()
                        Return True

                    Case m_Suffix & "AlignRight"
                        Me.WebBrowser1.Document.ExecCommand("JustifyRight", False, Nothing)
                        Me.Modified = True
                        Call SetMenuTools()
                        Return True

                    Case m_Suffix & "AlignCentre"
                        Me.WebBrowser1.Document.ExecCommand("JustifyCenter", False, Nothing)
                        Me.Modified = True
                        Call SetMenuTools()
                        Return True

                    Case m_Suffix & "SpellCheck"
                        isProcessingTool = True
                        ' The body markup, tags included, is copied into the hidden text box that
                        ' the dialog checks. UltraSpellChecker1_WordCorrected writes the box back
                        ' into the body after each correction.
                        Me.txtSpellChecker.Text = doc.body.innerHTML
                        Me.UltraSpellChecker1.ShowSpellCheckDialog(CoreFunctions.GetParentForm(Me), Me.txtSpellChecker)
                        isProcessingTool = False
                        Return True

                    Case m_Suffix & "RemoveFormat"
                        Me.WebBrowser1.Document.ExecCommand("RemoveFormat", False, Nothing)
                        Me.Modified = True
                        Call SetMenuTools()
                        Return True

                    Case m_Suffix & "InsertImage"
                        isProcessingTool = True
                        ' showUI True opens the browser's insert-image dialog. Modified is set
                        ' whether or not an image was inserted.
                        Call Me.WebBrowser1.Document.ExecCommand("InsertImage", True, Nothing)
                        Me.Modified = True
                        Call SetMenuTools()
                        isProcessingTool = False
                        Return True
                End Select

            Case "HTML"
                Select Case e.Tool.Key
                    ' Raw-view operations do not call SetMenuTools, because those tool states
                    ' mirror the browser's command state. Cut, Paste, Undo and Redo also raise
                    ' TextChanged, which sets Modified as well.
                    Case m_Suffix & "Cut"
                        Me.RichTextBox.Cut()
                        Me.Modified = True
                        Return True

                    Case m_Suffix & "Copy"
                        Me.RichTextBox.Copy()
                        Return True

                    Case m_Suffix & "Paste"
                        Me.RichTextBox.Paste()
                        Me.Modified = True

                        Return True

                    Case m_Suffix & "Undo"
                        Me.RichTextBox.Undo()
                        Me.Modified = True
                        Return True

                    Case m_Suffix & "Redo"
                        Me.RichTextBox.Redo()
                        Me.Modified = True
                        Return True

                End Select

        End Select

        ' Import runs from any tab. The file is decoded as windows-1252 whatever charset it
        ' declares. Relative image URLs are made absolute against the file's folder, and the
        ' result goes through the Html setter. A read error is reported in a message box. Modified
        ' is set afterwards even when the dialog is cancelled or the read fails.
        If e.Tool.Key = m_Suffix & "ImportHTML" Then
            isProcessingTool = True
            Try
                Me.OpenFileDialog.DefaultExt = "html"
                Me.OpenFileDialog.Filter = "html files(*.htm)|*.htm|html files(*.html)|*.html|All file(*.*)|*.*"
                Me.OpenFileDialog.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                Dim dr As System.Windows.Forms.DialogResult = Me.OpenFileDialog.ShowDialog
                If dr = DialogResult.OK Then
                    ' The trailing backslash lets the folder be joined directly to relative image
                    ' paths.
                    Me.HTMLFileLocation = System.IO.Path.GetDirectoryName(Me.OpenFileDialog.FileName) & "\"
                    Dim sr As New System.IO.StreamReader(Me.OpenFileDialog.FileName, System.Text.Encoding.GetEncoding("windows-1252"))
                    Dim tmpHTML As String = sr.ReadToEnd()
                    Html = CoreFunctions.ConvertRelativeToAbsoluteImageURLs(Me.HTMLFileLocation, tmpHTML)
                    sr.Close()
                End If

                ' Selecting the tab raises SelectedTabChanging. Its handler syncs the views when
                ' the HTML tab is being left for Design.
                Me.tcEditor.Tabs("Design").Selected = True
            Catch ex As Exception
                CoreFunctions.ShowMessage("Problem Reading File - " & ex.Message, "Read HTML File")
            End Try



            Me.Modified = True
            Call SetMenuTools()
            isProcessingTool = False
            Return True


        End If

        ' The prefix test compares the first Suffix length plus 6 characters; both "Field_" and
        ' "Abbrv-" are 6 long. Data-field keys are built as the suffix, "Field_" and the column name.
        If Mid(e.Tool.Key, 1, m_Suffix.Length + 6) = m_Suffix & "Field_" Then
            ' The caption's first and last characters are replaced by braces. For example, the
            ' caption "{Name}" has 6 characters; Mid from position 2 for 4 characters gives
            ' "Name", so FieldData is "{Name}".
            Dim FieldData As String = "{" & Mid(e.Tool.SharedProps.Caption, 2, e.Tool.SharedProps.Caption.Length - 2) & "}"
            ' The field is inserted through the clipboard, so it replaces whatever the user had
            ' copied. False means the data is not kept on the clipboard after the application
            ' exits.
            Clipboard.SetDataObject(FieldData, False)
            If Me.tcEditor.SelectedTab.Key = "HTML" Then
                Dim SelStart As Int32 = RichTextBox.SelectionStart
                RichTextBox.Paste()
                ' Places the caret after the inserted text. For example, a caret at 10 with
                ' "{Name}" (length 6) ends at 16.
                RichTextBox.SelectionStart = SelStart + FieldData.Length
                RichTextBox.Focus()
            Else
                Me.WebBrowser1.Document.ExecCommand("Paste", False, Nothing)
            End If

            Me.Modified = True
            Call SetMenuTools()

        ElseIf Mid(e.Tool.Key, 1, m_Suffix.Length + 6) = m_Suffix & "Abbrv-" Then
            Return True
        End If
        ' Only the explicit Return True paths report a click as handled. The field-insertion
        ' branch also ends here and returns False.
        Return False
    End Function

    ''' <summary>
    ''' Applies the font size combo value (the strings "1" to "7") or the font name combo value to
    ''' the browser selection. SetMenu detaches this handler while it sets those combos, so
    ''' mirroring the caret's formatting does not re-apply formatting.
    ''' </summary>
    Private Sub tbManager_ToolValueChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolEventArgs)

        Select Case e.Tool.Key
            Case m_Suffix & "FontSize"
                Dim ctlFontSize As ComboBoxTool = ParentHTMLRibbonTab.Ribbon.ToolbarsManager.Tools(m_Suffix & "FontSize")
                Me.WebBrowser1.Document.ExecCommand("FontSize", False, ctlFontSize.Value)
                Me.Modified = True

            Case m_Suffix & "Font"
                Dim ctlFont As ComboBoxTool = ParentHTMLRibbonTab.Ribbon.ToolbarsManager.Tools(m_Suffix & "Font")
                Me.WebBrowser1.Document.ExecCommand("FontName", False, ctlFont.Value)
                Me.Modified = True

        End Select
    End Sub

    ''' <summary>
    ''' This is a separate parameterless overload. It runs only when the call is made through a
    ''' TortenixHTML reference; calls through Component or IDisposable reach the base Dispose
    ''' instead.
    ''' </summary>
    Public Overloads Sub Dispose()
        CoreFunctions.DisposeChildControls(Me)

    End Sub
#End Region

#Region " Private "

    Private Sub Editor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If System.ComponentModel.LicenseManager.UsageMode = System.ComponentModel.LicenseUsageMode.Runtime Then

        End If
    End Sub

    ''' <summary>
    ''' Runs after every completed navigation, including the initial DocumentText assignment and the
    ''' about:blank load started by the Html setter. Image conversion runs only when the pending
    ''' markup has more than 14 characters.
    ''' </summary>
    Private Sub webBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs)

        If newHTML.Length > 14 Then

            Select Case Me.ProcessInlineImages

                Case Tortenix.CoreV4.ProcessInlineImages.ConvertInLineImagesToSystem
                    newHTML = CoreFunctions.ConvertInlineImagesToSystemImages(newHTML)

                Case Tortenix.CoreV4.ProcessInlineImages.ConvertSystemImagesToInline
                    newHTML = CoreFunctions.ConvertFileSystemImagesToInLineImages(newHTML)

            End Select

        End If

        ' Navigation creates a new document, so the interface and handlers are taken from it.
        doc = TryCast(WebBrowser1.Document.DomDocument, mshtml.IHTMLDocument2)
        ' Removing before adding keeps a single subscription if this event fires again for the
        ' same document.
        RemoveHandler WebBrowser1.Document.ContextMenuShowing, AddressOf Document_ContextMenuShowing
        RemoveHandler WebBrowser1.Document.MouseDown, AddressOf Document_MouseDown
        RemoveHandler WebBrowser1.Document.MouseUp, AddressOf Document_MouseUp
        AddHandler WebBrowser1.Document.ContextMenuShowing, AddressOf Document_ContextMenuShowing
        AddHandler WebBrowser1.Document.MouseDown, AddressOf Document_MouseDown
        AddHandler WebBrowser1.Document.MouseUp, AddressOf Document_MouseUp
        BodyHandlersDefined = False
        ' The markup is written into the new document and design mode is switched back on. At
        ' start-up, newHTML is empty, so nothing is written.
        WebBrowser1.Document.Write(newHTML)
        doc.designMode = "On"

    End Sub

    Private Sub webBrowser1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Call SuperFocus()

    End Sub

    ''' <summary>
    ''' Does nothing until a document with a body exists. It focuses the body and, once per loaded
    ''' document, makes the body editable and hooks its double-click event.
    ''' </summary>
    Private Sub SuperFocus()
        If WebBrowser1.Document Is Nothing = False Then
            If WebBrowser1.Document.Body Is Nothing = False Then
                WebBrowser1.Document.Body.Focus()
                ' The double-click handler and contentEditable are attached once per loaded
                ' document, on the first focus with a body present.
                If BodyHandlersDefined = False Then
                    WebBrowser1.Document.Body.SetAttribute("contentEditable", "true")
                    WebBrowser1.Document.Body.AttachEventHandler("ondblclick", AddressOf Me.Document_DoubleClick)
                    BodyHandlersDefined = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' WinForms wrapper of the browser's current document. PlainText and the tool handlers use it
    ''' for ExecCommand and body access.
    ''' </summary>
    Public ReadOnly Property Document() As System.Windows.Forms.HtmlDocument
        Get
            Return Me.WebBrowser1.Document
        End Get
    End Property

    ''' <summary>
    ''' Uses 1-based InStr positions, where 0 means not found. The first pass replaces each
    ''' "&lt;!--[if gte vml 1]&gt;" block that is directly followed by a "&lt;![if !vml]&gt;"
    ''' fallback with just the fallback content. The second pass deletes every v:shapetype element.
    ''' The third pass turns each v:shape element into an img tag through ConvertShapeTag. Any
    ''' exception, including one raised in ConvertShapeTag, is swallowed, and the markup processed
    ''' so far is returned.
    ''' </summary>
    Private Function RemoveUnwantedWordMarkup(ByVal html As String) As String
        Try


            Dim b As Integer = 1
            Dim c As Integer
            Dim t As String


            ' Strip out IF SuperTag commands -  <!--[if gte vml 1]> .... <![endif]-->
            While b <> 0
                b = InStr(b, html, "<!--[if gte vml 1]>")
                If b <> 0 Then
                    c = InStr(b, html, "<![endif]-->")
                    ' t is everything after the "<![endif]-->" that closes the VML block (12
                    ' characters long).
                    t = Mid(html, c + 12)
                    If Mid(t, 1, 12) = "<![if !vml]>" Then
                        c = InStr(1, t, "<![endif]>")

                        Dim shapespos As Integer = InStr(1, t, "v:shapes=")
                        If shapespos > 0 AndAlso shapespos < c Then
                            ' Drops the 12-character "<![if !vml]>" marker and cuts the fallback
                            ' tag just before its v:shapes attribute. For example, with t = "<![if
                            ' !vml]><img src=a.png v:shapes=...>", shapespos is 28, so Mid(t, 13,
                            ' 14) gives "<img src=a.png" and ">" closes it.
                            t = Mid(t, 13, shapespos - 14) & ">" & Mid(t, c + 10)
                        Else
                            t = Mid(t, 13, c - 14) & Mid(t, c + 10)
                        End If
                        ' t already holds the rest of the markup, so the VML block and the
                        ' conditional markers are dropped in one step.
                        html = Mid(html, 1, b - 1) & t
                    End If
                End If
            End While

            ' Strip out vml comments
            ' <v:shapetype>....</v:shapetype>
            b = 1
            While b <> 0
                b = InStr(b, html, "<v:shapetype")


                If b <> 0 Then
                    c = InStr(b, html, "</v:shapetype>")

                    ' 14 is the length of "</v:shapetype>", so the element is removed together
                    ' with its closing tag.
                    html = Mid(html, 1, b - 1) & Mid(html, c + 14)

                End If
            End While

            ' Strip out vml comments
            ' <v:shape>....</v:shape>
            b = 1
            While b <> 0
                b = InStr(b, html, "<v:shape ")
                If b <> 0 Then
                    c = InStr(b, html, "</v:shape>")
                    ' The element text runs from "<v:shape " up to, but not including,
                    ' "</v:shape>". The 10 characters of that closing tag are skipped when the
                    ' result is rebuilt.
                    Dim Element As String = Mid(html, b, c - b)

                    html = Mid(html, 1, b - 1) & ConvertShapeTag(Element) & Mid(html, c + 10)

                End If
            End While

            ' Strip out leftove links to the original file
            html = html.Replace("file:///", "")

        Catch ex As Exception

        End Try

        Return html
    End Function


    ''' <summary>
    ''' Builds "&lt;img width=.. height=.. src..&gt;" from a VML shape element. Sizes come from the
    ''' single-quoted style attribute, converted from points to pixels at 96 per 72 and truncated
    ''' with Int. A missing dimension leaves an empty slot between the spaces. Non-numeric size text
    ''' makes the conversion to Double throw to the caller.
    ''' </summary>
    Private Function ConvertShapeTag(ByVal ShapeElement As String) As String
        Dim NewElement As String = ""

        Dim style As String = ""
        Dim width As String = ""
        Dim height As String = ""
        Dim src As String = ""

        ' Isolate SRC
        Dim srcstrt As Int32 = 0
        srcstrt = InStr(1, ShapeElement.ToLower, "src=", CompareMethod.Binary)
        If srcstrt > 0 Then
            Dim srcend As Int32
            srcend = InStr(srcstrt + 1, ShapeElement, " ", CompareMethod.Binary)
            ' The src slice starts at "src=" and stops one character before the next space.
            src = Mid(ShapeElement, srcstrt, srcend - srcstrt - 1)
        End If


        Dim styleStart As Int32 = 0
        styleStart = InStr(1, ShapeElement.ToLower, "style='", CompareMethod.Binary)
        If styleStart > 0 Then

            Dim styleEnd As Int32
            styleEnd = InStr(styleStart + 7, ShapeElement, "'", CompareMethod.Binary)
            ' The style text is lower-cased, so "Width:" and "width:" are both recognised.
            style = Mid(ShapeElement, styleStart + 7, styleEnd - styleStart - 7).ToLower

            Dim styleExteacted() As String = style.Split(";"c)
            For Each element As String In styleExteacted
                Select Case Mid(element, 1, 4)
                    Case "widt"
                        ' For "width:72pt" (length 10), Mid from 7 for 2 characters gives "72",
                        ' and 72/72*96 = 96, so the result is "width=96".
                        Dim w As Double = Mid(element, 7, element.Length - 8)
                        width = "width=" & (Int(w / 72 * 96))

                    Case "heig"
                        ' For "height:36pt" (length 11), Mid from 8 for 2 characters gives "36",
                        ' and 36/72*96 = 48, so the result is "height=48". Int truncates, so 10pt
                        ' gives 13.
                        Dim h As Double = Mid(element, 8, element.Length - 9)
                        height = "height=" & (Int(h / 72 * 96))

                End Select
            Next

        End If


        NewElement = "<img " & width & " " & height & " " & src & ">"

        Return NewElement

    End Function


    ''' <summary>
    ''' Reads the value after the first "charset=" (case-insensitive), ending at the next space or
    ''' double quote, whichever comes first. Without a charset the value stays "unicode" and the
    ''' text is returned unchanged. Any other value, whatever it names, triggers the rewrite of the
    ''' body section.
    ''' </summary>
    Private Function ConvertEncoding(ByVal HTMLText As String) As String
        Dim encoding As String = "unicode"

        Dim IndexOfMatchedMeta As Int32 = -1
        IndexOfMatchedMeta = InStr(1, HTMLText.ToLower, "charset=", CompareMethod.Binary)

        ' Get encoding type
        If IndexOfMatchedMeta <> 0 Then
            Dim IndexOfEndOfSpace As Int32
            IndexOfEndOfSpace = InStr(IndexOfMatchedMeta + 1, HTMLText, " ", CompareMethod.Binary)
            Dim IndexOfEndOfQuote As Int32
            IndexOfEndOfQuote = InStr(IndexOfMatchedMeta + 1, HTMLText, """", CompareMethod.Binary)
            ' For example, in content="text/html; charset=utf-8"> the quote comes before any later
            ' space, so the slice is "utf-8".
            If IndexOfEndOfQuote > 0 And IndexOfEndOfQuote < IndexOfEndOfSpace Then IndexOfEndOfSpace = IndexOfEndOfQuote

            If IndexOfEndOfSpace <> 0 Then
                encoding = Mid(HTMLText, IndexOfMatchedMeta + 8, IndexOfEndOfSpace - IndexOfMatchedMeta - 8)
                If Mid(encoding, encoding.Length, 1) = """" Then
                    encoding = Mid(encoding, 1, encoding.Length - 1) 'if the encoding keyword ends with a double quote, then remove the last character, which is the double quote 
                End If
            End If
        End If


        ' Convert from - not unicode
        If encoding <> "unicode" Then
            IndexOfMatchedMeta = InStr(1, HTMLText.ToLower, "<body", CompareMethod.Binary)

            ' Convert Body Tag to Unicode
            If IndexOfMatchedMeta <> 0 Then
                Dim EndOfBody As Int32 = InStr(IndexOfMatchedMeta + 1, HTMLText, "</body>", CompareMethod.Binary)
                If EndOfBody <> 0 Then

                    Dim originalUnicodeEncoding As System.Text.Encoding = System.Text.Encoding.Unicode
                    ' The slice runs from "<body" through the 7 characters of "</body>".
                    Dim originalByte As Byte() = originalUnicodeEncoding.GetBytes(Mid(HTMLText, IndexOfMatchedMeta, EndOfBody - IndexOfMatchedMeta + 7))

                    Dim sb As New System.Text.StringBuilder
                    ' The bytes are UTF-16 little-endian, low byte first. Code units from 128
                    ' upwards become numeric references; for example, "é" gives bytes E9 00, value
                    ' 233 and "&#233;".
                    For i As Int32 = 0 To originalByte.Length - 1 Step 2
                        Dim Value As Int32 = 0
                        Dim v2 As Int32 = originalByte((i + 1))
                        If v2 > 0 Then
                            v2 <<= 8
                            Value = v2 + originalByte(i)
                        Else
                            Value = originalByte(i)
                        End If

                        If Value < 128 Then
                            ' Code units below 128 are kept as plain characters.
                            sb.Append(Chr(Value))
                        Else
                            sb.Append("&#" & Value.ToString & ";")
                        End If

                    Next

                    ' Only the body section is replaced; the head and everything after "</body>"
                    ' stay as they were.
                    HTMLText = Mid(HTMLText, 1, IndexOfMatchedMeta - 1) & sb.ToString & Mid(HTMLText, EndOfBody + 7)

                End If
            End If


        End If

        Return HTMLText
    End Function

    Private Sub Document_ContextMenuShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.HtmlElementEventArgs)
        ' Setting ReturnValue to False suppresses the browser's own menu, so only the host's popup
        ' appears.
        e.ReturnValue = False

        Call Me.m_dShowPopupMenu.DynamicInvoke(New Object() {m_Suffix & "mnuPopup"})

    End Sub

    Private Sub Document_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.HtmlElementEventArgs)
        ' A right-button press also asks the host to show the same popup.
        If (e.MouseButtonsPressed = MouseButtons.Right) Then
            Call Me.m_dShowPopupMenu.DynamicInvoke(New Object() {m_Suffix & "mnuPopup"})
        End If

    End Sub

    Private Sub Document_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.HtmlElementEventArgs)
        ' A click can move the caret or change the selection, so the formatting mirrors and the
        ' command states are refreshed.
        Me.SetMenu()
        Me.SetMenuTools()

    End Sub

    ''' <summary>
    ''' Ctrl or Alt pressed alone returns before any refresh. Tab and arrow keys only move the
    ''' caret, so SetMenu mirrors the new position without marking a change. Any other key counts as
    ''' an edit unless the modifiers are exactly Control. For example, Ctrl+Shift+V has Control plus
    ''' Shift, so it is treated as an edit and not as a paste.
    ''' </summary>
    Private Sub Body_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs)
        Select Case e.KeyCode
            Case Keys.ControlKey, Keys.Alt
                Exit Sub

            Case Keys.Tab, Keys.Up, Keys.Down, Keys.Left, Keys.Right
                Call SetMenu()


            Case Else

                If e.Modifiers = Keys.Control Then

                    Select Case e.KeyCode
                        Case Keys.V
                            ' Sends Ctrl+V through RibbonToolClick. Ctrl is down there, so only
                            ' Modified and the tool refresh run. This path requires BuildRibbon to
                            ' have set ParentHTMLRibbonTab.
                            Dim Args As New ToolClickEventArgs(ParentHTMLRibbonTab.Ribbon.ToolbarsManager.Tools(m_Suffix & "Paste"), Nothing)
                            Me.RibbonToolClick(Args)
                            IgnoreNextPaste = True

                    End Select

                Else
                    Me.Modified = True

                End If
        End Select

        Me.SetMenuTools()

    End Sub

    ''' <summary>
    ''' Mirrors the caret's formatting into the ribbon: font name, font size step, alignment, bold,
    ''' italic, underline and list toggles. It is skipped for control selections such as images. Any
    ''' error is swallowed. The ToolValueChanged handler is detached for the duration and always
    ''' re-attached after the Try block.
    ''' </summary>
    Private Sub SetMenu()


        inMenuSetup = True
        RemoveHandler ParentHTMLRibbonTab.Ribbon.ToolbarsManager.ToolValueChanged, AddressOf tbManager_ToolValueChanged

        Try
            If Not doc.selection.type = "Control" Then
                Dim rng As mshtml.IHTMLTxtRange = doc.selection.createRange()
                If Not rng Is Nothing Then
                    Dim e2 As mshtml.IHTMLElement2 = TryCast(rng.parentElement, mshtml.IHTMLElement2)

                    'Update our font size ComboBoxTool
                    'NOTE: We need to "manually" compare each fontSize property.  The combo box's ValueList is an enumerated list.

                    Dim ctlFontSize As ComboBoxTool = ParentHTMLRibbonTab.Ribbon.ToolbarsManager.Tools(m_Suffix & "FontSize")
                    Dim ctlFontName As ComboBoxTool = ParentHTMLRibbonTab.Ribbon.ToolbarsManager.Tools(m_Suffix & "Font")

                    ' The font name is mapped only when a computed family is present. The
                    ' mapping uses the family's first letter, with Times New Roman as the
                    ' fallback.
                    If Not e2.currentStyle.fontFamily Is Nothing Then
                        Select Case Mid(e2.currentStyle.fontFamily.ToString(), 1, 1)
                            Case "A"
                                ctlFontName.Value = "Arial"
                            Case "C"
                                ctlFontName.Value = "Calibri"
                            Case "S"
                                ctlFontName.Value = "Sans Serif"
                            Case "T"
                                ctlFontName.Value = "Times New Roman"
                            Case Else
                                ctlFontName.Value = "Times New Roman"
                        End Select
                    End If

                    ' Point sizes are mapped to the 1–7 steps with the same bounds as
                    ' PointsToSizeStep, except that sizes above 48 become "2". For example, "11pt"
                    ' gives "3" and "14pt" gives "4". CInt rounds halves to even, so "10.5pt"
                    ' becomes 10 and then "2".
                    If e2.currentStyle.fontSize.ToString.Contains("pt") Then  'Documents opened from a Word file

                        Select Case CInt(Mid(e2.currentStyle.fontSize.ToString(), 1, e2.currentStyle.fontSize.ToString.Length - 2))
                            Case Is <= 8
                                ctlFontSize.Value = "1"
                            Case Is <= 10
                                ctlFontSize.Value = "2"
                            Case Is <= 12
                                ctlFontSize.Value = "3"
                            Case Is <= 18
                                ctlFontSize.Value = "4"
                            Case Is <= 24
                                ctlFontSize.Value = "5"
                            Case Is <= 36
                                ctlFontSize.Value = "6"
                            Case Is <= 48
                                ctlFontSize.Value = "7"
                            Case Else
                                ctlFontSize.Value = "2"
                        End Select

                    Else
                        ' Sizes in other units are assigned to the combo exactly as the style
                        ' returns them.
                        ctlFontSize.Value = e2.currentStyle.fontSize.ToString
                    End If

                    ' Each toggle's Checked state comes from the browser's queryCommandState for
                    ' the selection.
                    DirectCast(ParentHTMLRibbonTab.Ribbon.ToolbarsManager.Tools(m_Suffix & "AlignLeft"), StateButtonTool).Checked = doc.queryCommandState("JustifyLeft")
                    DirectCast(ParentHTMLRibbonTab.Ribbon.ToolbarsManager.Tools(m_Suffix & "AlignRight"), StateButtonTool).Checked = doc.queryCommandState("JustifyRight")
                    DirectCast(ParentHTMLRibbonTab.Ribbon.ToolbarsManager.Tools(m_Suffix & "AlignCentre"), StateButtonTool).Checked = doc.queryCommandState("JustifyCenter")

                    DirectCast(ParentHTMLRibbonTab.Ribbon.ToolbarsManager.Tools(m_Suffix & "Bold"), StateButtonTool).Checked = doc.queryCommandState("Bold")
                    DirectCast(ParentHTMLRibbonTab.Ribbon.ToolbarsManager.Tools(m_Suffix & "Italic"), StateButtonTool).Checked = doc.queryCommandState("Italic")
                    DirectCast(ParentHTMLRibbonTab.Ribbon.ToolbarsManager.Tools(m_Suffix & "Underline"), StateButtonTool).Checked = doc.queryCommandState("Underline")
                    DirectCast(ParentHTMLRibbonTab.Ribbon.ToolbarsManager.Tools(m_Suffix & "OrderedList"), StateButtonTool).Checked = doc.queryCommandState("InsertOrderedList")
                    DirectCast(ParentHTMLRibbonTab.Ribbon.ToolbarsManager.Tools(m_Suffix & "UnorderedList"), StateButtonTool).Checked = doc.queryCommandState("InsertUnorderedList")

                End If
            End If

        Catch ex As Exception
        End Try

        AddHandler ParentHTMLRibbonTab.Ribbon.ToolbarsManager.ToolValueChanged, AddressOf tbManager_ToolValueChanged
        inMenuSetup = False


    End Sub

    ''' <summary>
    ''' Enables Undo, Redo, Cut, Copy and Paste according to the browser's queryCommandEnabled for
    ''' the current document. It needs BuildRibbon to have run, because the tools are looked up on
    ''' the host manager.
    ''' </summary>
    Private Sub SetMenuTools()

        DirectCast(ParentHTMLRibbonTab.Ribbon.ToolbarsManager.Tools(m_Suffix & "UnDo"), ButtonTool).SharedProps.Enabled = doc.queryCommandEnabled("Undo")
        DirectCast(ParentHTMLRibbonTab.Ribbon.ToolbarsManager.Tools(m_Suffix & "ReDo"), ButtonTool).SharedProps.Enabled = doc.queryCommandEnabled("ReDo")
        DirectCast(ParentHTMLRibbonTab.Ribbon.ToolbarsManager.Tools(m_Suffix & "Cut"), ButtonTool).SharedProps.Enabled = doc.queryCommandEnabled("Cut")
        DirectCast(ParentHTMLRibbonTab.Ribbon.ToolbarsManager.Tools(m_Suffix & "Copy"), ButtonTool).SharedProps.Enabled = doc.queryCommandEnabled("Copy")
        DirectCast(ParentHTMLRibbonTab.Ribbon.ToolbarsManager.Tools(m_Suffix & "Paste"), ButtonTool).SharedProps.Enabled = doc.queryCommandEnabled("Paste")

    End Sub

    Private Sub SetupFontSizeComboBox()
        Dim FontSize As ComboBoxTool = ParentHTMLRibbonTab.Ribbon.ToolbarsManager.Tools(m_Suffix & "FontSize")
        FontSize.DropDownStyle = UltraWinToolbars.DropDownStyle.Default
        FontSize.AutoComplete = True
        FontSize.SharedProps.ToolTipText = "Select Font Size"
        ' Adds "1" to "7", the size steps that the browser's FontSize command takes. Each call
        ' appends another set.
        For i As Int16 = 1 To 7
            FontSize.ValueList.ValueListItems.Add(CStr(i))
        Next
        FontSize.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Maps a point size to an HTML size step. For example, 0 gives 1, 11 gives 3, 14 gives 4 and
    ''' 72 gives 7. Unlike the point mapping in SetMenu, everything above 36 gives 7.
    ''' </summary>
    Private Shared Function PointsToSizeStep(ByVal points As Single) As Integer
        Select Case points
            Case Is <= 8
                Return 1
            Case Is <= 10
                Return 2
            Case Is <= 12
                Return 3
            Case Is <= 18
                Return 4
            Case Is <= 24
                Return 5
            Case Is <= 36
                Return 6
            Case Else
                Return 7
        End Select
    End Function

    Private Sub SetupFontComboBox()
        Dim FontNames As ComboBoxTool = ParentHTMLRibbonTab.Ribbon.ToolbarsManager.Tools(m_Suffix & "Font")
        FontNames.DropDownStyle = UltraWinToolbars.DropDownStyle.Default
        FontNames.AutoComplete = True
        FontNames.SharedProps.ToolTipText = "Select Font"

        Dim fnts As New ArrayList
        ' These four names match the first-letter mapping in SetMenu.
        fnts.Add("Arial")
        fnts.Add("Calibri")
        fnts.Add("Sans Serif")
        fnts.Add("Times New Roman")

        Dim fnt As String
        For Each fnt In fnts
            FontNames.ValueList.ValueListItems.Add(fnt)
        Next

        ' Index 3 is "Times New Roman", the same default SetMenu falls back to.
        FontNames.SelectedIndex = 3

    End Sub

    ''' <summary>
    ''' The getter reads only the body's inline background style. A "#rrggbb" value is parsed by
    ''' ConvertToColor, a known colour name is resolved by Color.FromName, and anything else gives
    ''' White. The setter does nothing until the document is complete, and it drops the alpha
    ''' channel.
    ''' </summary>
    Public Property BodyBackgroundColor() As Color
        Get
            If Not (doc Is Nothing) AndAlso _
            Not (doc.body Is Nothing) AndAlso _
            Not (doc.body.style Is Nothing) AndAlso _
            Not (doc.body.style.backgroundColor Is Nothing) Then

                Dim bg As String = doc.body.style.backgroundColor.ToString
                ' For example, "#1E90FF" gives R=30, G=144, B=255.
                If bg.StartsWith("#") Then Return ConvertToColor(bg)
                Dim named As Color = Color.FromName(bg)
                If named.IsKnownColor Then Return named

            End If

            Return Color.White

        End Get
        Set(ByVal value As Color)
            If doc Is Nothing = False AndAlso Me.ReadyState = Tortenix.CoreV4.ReadyState.Complete Then
                If doc.body Is Nothing = False AndAlso _
                doc.body.style Is Nothing = False Then

                    Dim htmlColor As String = String.Format("#{0:X2}{1:X2}{2:X2}", value.R, value.G, value.B)
                    doc.body.style.backgroundColor = (htmlColor)
                End If
            End If
        End Set
    End Property

#End Region

#End Region

 

#Region "  "
    ''' <summary>
    ''' Inserts a line break at the selection, then collapses the range to its end and selects it so
    ''' the caret sits after the insert. This needs a text selection: for a control selection the
    ''' cast yields Nothing.
    ''' </summary>
    Public Sub EmbedBr()
        Dim r As mshtml.IHTMLTxtRange = TryCast(doc.selection.createRange, mshtml.IHTMLTxtRange)
        r.pasteHTML("<br/>")
        r.collapse(False)
        r.select()
        Me.Modified = True
    End Sub
    ''' <summary>
    ''' Inserts the given markup at the selection and moves the caret past it, as EmbedBr does.
    ''' </summary>
    Public Sub PasteHTML(ByVal HTML As String)
        Dim r As mshtml.IHTMLTxtRange = TryCast(doc.selection.createRange, mshtml.IHTMLTxtRange)
        r.pasteHTML(HTML)
        r.collapse(False)
        r.select()
        Me.Modified = True

    End Sub

    Private Sub SuperPaste()
        If Clipboard.ContainsText = True Then
            Dim r As mshtml.IHTMLTxtRange = TryCast(doc.selection.createRange, mshtml.IHTMLTxtRange)
            ' The clipboard's plain text is pasted as HTML, so any markup in it is parsed.
            ' Modified is not set.
            r.pasteHTML(Clipboard.GetText(TextDataFormat.Text))
            r.collapse(False)
            r.select()
        End If
    End Sub

    Public Sub InsertParagraph()
        Me.WebBrowser1.Document.ExecCommand("InsertParagraph", False, Nothing)
        Me.Modified = True
    End Sub
    Public Sub InsertBreak()
        ' Inserts a horizontal rule at the selection.
        Me.WebBrowser1.Document.ExecCommand("InsertHorizontalRule", False, Nothing)
        Me.Modified = True
    End Sub
    Public Sub Delete()
        Me.WebBrowser1.Document.ExecCommand("Delete", False, Nothing)
        Me.Modified = True
    End Sub
    Public Sub InsertLink(ByVal url As String)
        Me.WebBrowser1.Document.ExecCommand("CreateLink", False, url)
        Me.Modified = True
    End Sub


    ''' <summary>
    ''' Maps the document's readyState string, ignoring case, to the enum. With no document or an
    ''' unknown value it returns Uninitialized. BodyBackgroundColor and the colour and font getters
    ''' wait for Complete.
    ''' </summary>
    Public ReadOnly Property ReadyState() As ReadyState
        Get
            If (Not doc Is Nothing) Then
                Select Case doc.readyState.ToLower()
                    Case "uninitialized"
                        Return Tortenix.CoreV4.ReadyState.Uninitialized
                    Case "loading"
                        Return Tortenix.CoreV4.ReadyState.Loading
                    Case "loaded"
                        Return Tortenix.CoreV4.ReadyState.Loaded
                    Case "interactive"
                        Return Tortenix.CoreV4.ReadyState.Interactive
                    Case "complete"
                        Return Tortenix.CoreV4.ReadyState.Complete
                End Select
            End If
            Return Tortenix.CoreV4.ReadyState.Uninitialized
        End Get
    End Property

    ''' <summary>
    ''' Maps the mshtml selection type ("text", "control", "none") to the enum. Any other value
    ''' gives None.
    ''' </summary>
    Public ReadOnly Property SelectionType() As SelectionType
        Get
            Select Case doc.selection.type.ToLower()
                Case "text"
                    Return Tortenix.CoreV4.SelectionType.Text
                Case "control"
                    Return Tortenix.CoreV4.SelectionType.Control
                Case "none"
                    Return Tortenix.CoreV4.SelectionType.None
            End Select
            Return Tortenix.CoreV4.SelectionType.None
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property FontName() As System.Drawing.FontFamily
        Get
            If Me.ReadyState <> Tortenix.CoreV4.ReadyState.Complete Then
                Return Nothing
            End If
            ' Returns Nothing when the command value is not a string. Creating a FontFamily throws
            ' an ArgumentException when the name is not an installed font.
            Dim fn As String = TryCast(doc.queryCommandValue("FontName"), String)
            If fn Is Nothing Then
                Return Nothing
            End If
            Return New FontFamily(fn)
        End Get
        Set(ByVal value As FontFamily)
            If Not value Is Nothing Then
                Me.WebBrowser1.Document.ExecCommand("FontName", False, value.Name)
                Me.Modified = True

            End If
        End Set
    End Property


    <System.ComponentModel.Browsable(False)> _
    Public Property EditorForeColor() As Color
        Get
            If Me.ReadyState <> Tortenix.CoreV4.ReadyState.Complete Then
                Return Color.Black
            End If
            ' The ForeColor command value is a number that ConvertToColor reads in blue-green-red
            ' order. For example, 255 is red and 16711680 is blue.
            Return ConvertToColor(doc.queryCommandValue("ForeColor").ToString)
        End Get
        Set(ByVal Value As Color)

            Dim htmlColor As String = String.Format("#{0:X2}{1:X2}{2:X2}", Value.R, Value.G, Value.B)
            Me.WebBrowser1.Document.ExecCommand("ForeColor", False, htmlColor)
            Me.Modified = True

        End Set
    End Property


    <System.ComponentModel.Browsable(False)> _
               Public Property EditorBackColor() As Color
        Get
            If Me.ReadyState <> Tortenix.CoreV4.ReadyState.Complete Then
                Return Color.White
            End If
            ' Converted the same way as the foreground colour; before the document is complete the
            ' getter returns White.
            Return ConvertToColor(doc.queryCommandValue("BackColor").ToString)
        End Get
        Set(ByVal Value As Color)


            Dim htmlColor As String = String.Format("#{0:X2}{1:X2}{2:X2}", Value.R, Value.G, Value.B)
            Me.WebBrowser1.Document.ExecCommand("BackColor", False, htmlColor)
            Me.Modified = True

        End Set
    End Property

    Public Sub SelectBodyColor()

    End Sub

    Public Sub SelectForeColor()
        Dim color As System.Drawing.Color = Me.EditorForeColor
        If ShowColorDialog(color) = True Then
            Me.EditorForeColor = color
        End If
    End Sub

    Public Sub SelectBackColor()
        Dim color As System.Drawing.Color = Me.EditorBackColor
        If ShowColorDialog(color) = True Then
            Me.EditorBackColor = color
        End If
    End Sub


    ''' <summary>
    ''' A "#rrggbb" string is read as red, green and blue from the high byte down. A decimal string
    ''' is read with red in the low byte, as the browser's command values are. For example,
    ''' "#FF0000" and "255" both give red.
    ''' </summary>
    Private Shared Function ConvertToColor(ByVal clrs As String) As Color
        Dim r, g, b As Integer
        If clrs.StartsWith("#") Then
            Dim value As Integer = Convert.ToInt32(clrs.Substring(1), 16)
            r = (value >> 16) And 255
            g = (value >> 8) And 255
            b = value And 255
        Else
            Dim rgb As Integer = Convert.ToInt32(clrs)
            r = rgb And 255
            g = (rgb >> 8) And 255
            b = (rgb >> 16) And 255
        End If
        Return Color.FromArgb(r, g, b)
    End Function

    Private Sub colorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SelectForeColor()
    End Sub

    Private Sub backColorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SelectBackColor()
    End Sub

    ''' <summary>
    ''' Offers only the basic palette, with no custom colours and no full dialog. The ByRef colour
    ''' is replaced only when the user clicks OK, and the return value says whether that happened.
    ''' </summary>
    Private Function ShowColorDialog(ByRef color As Color) As Boolean
        Dim result As Boolean
        Using colorDialog As New ColorDialog()
            colorDialog.SolidColorOnly = True
            colorDialog.AllowFullOpen = False
            colorDialog.AnyColor = False
            colorDialog.FullOpen = False
            colorDialog.CustomColors = Nothing
            colorDialog.Color = color
            If colorDialog.ShowDialog(Me) = DialogResult.OK Then
                result = True
                color = colorDialog.Color
            Else
                result = False
            End If
        End Using
        Return result
    End Function


#End Region

#Region " Link Support "

    Private Sub linkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SelectLink()
    End Sub

    Public Function CanInsertLink() As Boolean
        Return Not LinksInSelection()
    End Function

    Private Function LinksInSelection() As Boolean
        Return False
    End Function

    Public Sub SelectLink()
    End Sub


    Private Sub deleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Delete()
    End Sub

#End Region

#Region " Search Support "

    ''' <summary>
    ''' Searches the document body with an mshtml text range. A collapsed or non-text selection
    ''' searches the whole body. An existing selection is narrowed by one character at the leading
    ''' end, so the current match is not found again. Whole-word adds 2 and match-case adds 4 to the
    ''' findText flags. The count of 999999 characters sets the range, and its sign sets the
    ''' direction. There is no wrap-around: a miss returns False and leaves the selection as it was.
    ''' </summary>
    Public Function Search(ByVal text As String, ByVal forward As Boolean, ByVal matchWholeWord As Boolean, ByVal matchCase As Boolean) As Boolean
        Dim found As Boolean = False
        If Not Me.WebBrowser1.Document Is Nothing Then
            Dim document As mshtml.IHTMLDocument2 = TryCast(Me.WebBrowser1.Document.DomDocument, mshtml.IHTMLDocument2)
            Dim body As mshtml.IHTMLBodyElement = TryCast(document.body, mshtml.IHTMLBodyElement)
            If Not body Is Nothing Then
                ' Find the text.
                Dim txt As mshtml.IHTMLTxtRange
                Dim selection As mshtml.IHTMLSelectionObject = document.selection
                If Not (selection Is Nothing) AndAlso TypeOf selection.createRange() Is mshtml.IHTMLTxtRange Then
                    txt = TryCast(selection.createRange(), mshtml.IHTMLTxtRange)

                    ' If the selection is collapsed then start
                    ' searching from this point. Otherwise search
                    ' from the end or beginning of the selection.
                    Dim range As mshtml.IHTMLTxtRange = txt.duplicate()
                    range.collapse(True)
                    If txt.isEqual(range) Then
                        txt = body.createTextRange()
                    Else
                        If forward Then
                            ' For example, after "cat" was found, the range starts at "at", so the
                            ' next forward match lies beyond it.
                            txt.moveStart("character", 1)
                        Else
                            txt.moveEnd("character", -1)
                        End If
                    End If
                Else
                    txt = body.createTextRange()
                End If

                Dim flags As Integer = 0
                If matchWholeWord Then
                    flags = flags + 2
                End If
                If matchCase Then
                    flags = flags + 4
                End If

                ' Search for the text.
                found = txt.findText(text, If(forward, 999999, -999999), flags)

                ' TRUE if text was found.
                If found Then
                    ' Select the text and scroll it into view.
                    txt.[select]()
                    ' Forward matches are scrolled to the bottom of the view and backward matches
                    ' to the top.
                    txt.scrollIntoView(Not forward)
                End If
            End If
        End If

        Return found
    End Function


#End Region

#Region "  html "
    ''' <summary>
    ''' Runs before the switch, so SelectedTab is still the tab being left, and the event's Tab is
    ''' the target. SyncHTML is called when moving between Design and HTML, and when leaving
    ''' SpellChecker for either. Going to Design shows the Edit and Text groups, plus Library when
    ''' ShowTextLibrary is set. Going to HTML shows only PlainText. Going to any other tab from HTML
    ''' or Design hides all four groups.
    ''' </summary>
    Private Sub tcEditor_SelectedTabChanging(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangingEventArgs)
        If Not Me.tcEditor.SelectedTab Is Nothing Then
            Select Case Me.tcEditor.SelectedTab.Key

                Case "HTML"
                    Select Case (CType(e, Infragistics.Win.UltraWinTabControl.CancelableTabEventArgs)).Tab.Key
                        Case "Design"
                            SyncHTML()
                            ParentHTMLRibbonTab.Groups(m_Suffix & "Edit").Visible = True
                            ParentHTMLRibbonTab.Groups(m_Suffix & "Text").Visible = True
                            If ShowTextLibrary Then ParentHTMLRibbonTab.Groups(m_Suffix & "Library").Visible = True
                            ParentHTMLRibbonTab.Groups(m_Suffix & "PlainText").Visible = False
                        Case Else
                            ParentHTMLRibbonTab.Groups(m_Suffix & "Edit").Visible = False
                            ParentHTMLRibbonTab.Groups(m_Suffix & "Text").Visible = False
                            ParentHTMLRibbonTab.Groups(m_Suffix & "Library").Visible = False
                            ParentHTMLRibbonTab.Groups(m_Suffix & "PlainText").Visible = False
                    End Select

                Case "Design"
                    Select Case (CType(e, Infragistics.Win.UltraWinTabControl.CancelableTabEventArgs)).Tab.Key
                        Case "HTML"
                            SyncHTML()
                            ParentHTMLRibbonTab.Groups(m_Suffix & "Edit").Visible = False
                            ParentHTMLRibbonTab.Groups(m_Suffix & "Text").Visible = False
                            ParentHTMLRibbonTab.Groups(m_Suffix & "Library").Visible = False
                            ParentHTMLRibbonTab.Groups(m_Suffix & "PlainText").Visible = True
                        Case Else
                            ParentHTMLRibbonTab.Groups(m_Suffix & "Edit").Visible = False
                            ParentHTMLRibbonTab.Groups(m_Suffix & "Text").Visible = False
                            ParentHTMLRibbonTab.Groups(m_Suffix & "Library").Visible = False
                            ParentHTMLRibbonTab.Groups(m_Suffix & "PlainText").Visible = False
                    End Select

                Case "SpellChecker"
                    Select Case (CType(e, Infragistics.Win.UltraWinTabControl.CancelableTabEventArgs)).Tab.Key
                        Case "Design"
                            SyncHTML()
                            ParentHTMLRibbonTab.Groups(m_Suffix & "Edit").Visible = True
                            ParentHTMLRibbonTab.Groups(m_Suffix & "Text").Visible = True
                            If ShowTextLibrary Then ParentHTMLRibbonTab.Groups(m_Suffix & "Library").Visible = True
                            ParentHTMLRibbonTab.Groups(m_Suffix & "PlainText").Visible = False
                        Case "HTML"
                            SyncHTML()
                            ParentHTMLRibbonTab.Groups(m_Suffix & "Edit").Visible = False
                            ParentHTMLRibbonTab.Groups(m_Suffix & "Text").Visible = False
                            ParentHTMLRibbonTab.Groups(m_Suffix & "Library").Visible = False
                            ParentHTMLRibbonTab.Groups(m_Suffix & "PlainText").Visible = True

                    End Select
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Copies in the direction of the tab being left. Leaving HTML writes the RichTextBox markup
    ''' into the browser document. Leaving Design copies DocumentText into the RichTextBox, whose
    ''' TextChanged can set the flag again. With SpellChecker current, the flag is cleared and
    ''' nothing is copied. The flag is cleared before copying in every case.
    ''' </summary>
    Private Sub SyncHTML()
        If ControlInitialised = True Then
            If Me.DesignAndHTMLSyncRequired = True Then
                Me.DesignAndHTMLSyncRequired = False

                Select Case Me.tcEditor.SelectedTab.Key

                    Case "HTML"
                        doc.designMode = "Off"
                        ' Design mode is off while the markup is written and switched back on
                        ' afterwards. DoEvents then processes pending window messages.
                        Me.WebBrowser1.Document.Write(Me.RichTextBox.Text)
                        doc.designMode = "On"
                        Application.DoEvents()


                    Case "Design"
                        Me.RichTextBox.Text = Me.WebBrowser1.DocumentText

                End Select
            End If
        End If
    End Sub

#End Region

    Private Sub backgroundColorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call SelectBodyColor()
    End Sub

    ''' <summary>
    ''' Creates one button per abbreviation, keyed "Abbrv-1", "Abbrv-2" and so on, with the record
    ''' as its caption. Each button goes under the "SelectText" popup in the Library group of this
    ''' control's own first ribbon tab. An empty list does nothing at all, and the library
    ''' visibility is left as it was.
    ''' </summary>
    Public Sub LoadPredefinedText(ByVal Abbrv As List(Of String), ByVal TextList As List(Of String))
        Dim CL As ButtonTool ' ClickLocation


        If Abbrv.Count <> 0 Then
            ShowTextLibrary = True
            m_TextList = TextList

            Dim i2 As Int32 = 0
            For Each record As String In Abbrv
                i2 += 1
                CL = New ButtonTool("Abbrv-" & i2)
                CL.SharedProps.Caption = record
                Me.tbManager.Tools.Add(CL)
                CType(Me.tbManager.Ribbon.Tabs(0).Groups("Library").Tools("SelectText"), PopupMenuTool).Tools.AddTool(CL.Key)
            Next

        End If


    End Sub

    ''' <summary>
    ''' Needs BuildRibbon first. Each column becomes a tool keyed the suffix, "Field_" and its name, captioned
    ''' in braces. An empty table only reveals the Fields group.
    ''' </summary>
    Public Sub BuildDataFieldMenus(ByVal DataTable As DataTable)
        Dim CL As ButtonTool ' ClickLocation

        ' Reveals the Fields group before any columns are added, so it appears even for a table
        ' without columns.
        ShowFieldOptions = True

        For Each dc As DataColumn In DataTable.Columns

            CL = New ButtonTool(m_Suffix & "Field_" & dc.ColumnName)
            CL.SharedProps.Caption = "{" & dc.ColumnName & "}"
            Me.ParentHTMLRibbonTab.Ribbon.ToolbarsManager.Tools.Add(CL)
            ' The button is added to the host's InsertDataField popup, so that tool must have been
            ' merged by BuildRibbon.
            CType(Me.ParentHTMLRibbonTab.Ribbon.ToolbarsManager.Tools(m_Suffix & "InsertDataField"), PopupMenuTool).Tools.AddTool(CL.Key)

        Next

    End Sub

    ''' <summary>
    ''' Adds the single "{$TodaysDate}" button under the InsertSpecialField popup of this control's
    ''' own manager. It runs from the constructor, before any ribbon merge.
    ''' </summary>
    Private Sub BuildSpecialFieldMenus()
        Dim CL As ButtonTool ' ClickLocation

        CL = New ButtonTool("Field_TodaysDate")
        CL.SharedProps.Caption = "{$TodaysDate}"
        Me.tbManager.Tools.Add(CL)
        CType(Me.tbManager.Tools("InsertSpecialField"), PopupMenuTool).Tools.AddTool(CL.Key)

    End Sub

    Private Sub RichTextBox_TextChanged(sender As Object, e As EventArgs) Handles RichTextBox.TextChanged
        ' Fires for user edits and for programmatic assignments such as those in the Html setter
        ' and SyncHTML.
        Me.Modified = True
    End Sub


    Private Sub UltraSpellChecker1_WordCorrected(sender As Object, e As Infragistics.Win.UltraWinSpellChecker.WordCorrectedEventArgs) Handles UltraSpellChecker1.WordCorrected
        ' After each correction, the whole body is replaced with the corrected text. Because that
        ' text was taken from innerHTML, the formatting survives as markup.
        doc.body.innerHTML = txtSpellChecker.Text
        Me.Modified = True
    End Sub

    Private Sub TortenixHTML_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Validating
        ' Syncs the views when the control validates, so Html and PlainText reflect edits made in
        ' the raw view.
        Call SyncHTML()
    End Sub

    ''' <summary>
    ''' Hooked to the body by SuperFocus. It widens the current range one word back and one word
    ''' forward, then selects it.
    ''' </summary>
    Private Sub Document_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim txt As mshtml.IHTMLTxtRange = TryCast(doc.selection.createRange(), mshtml.IHTMLTxtRange)
        If Not txt Is Nothing Then
            Dim selection As mshtml.IHTMLTxtRange = txt
            selection.moveStart("word", -1)
            selection.moveEnd("word", 1)
            selection.select()
        End If
    End Sub

End Class
