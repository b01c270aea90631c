' A help viewer form that keeps a per-user local copy of help files fetched on demand from a help
' server and shows XAML flow documents in a hosted WPF FlowDocumentReader. Display must run first:
' it compares the server's version date with the cached Contents.xml, clears the cache when it is
' stale, then calls LoadHelp. LoadHelp builds the contents tree and the cross-reference table from
' Contents.xml and opens the start page. Every page is loaded through the URL setter, which
' downloads a missing file first and starts a background worker to fetch that folder's images.
' Tree clicks, hyperlinks, search results and toolbar buttons all navigate through the shared
' urlHistory list and urlHistoryPoint index.
Imports System.ComponentModel
Imports System.Windows.Navigation
Imports Tortenix.Manager.DataProxy
Imports System.Windows.Markup
Imports System.IO
Imports System.Xml

Partial Public Class frmHelp

    ''' <summary>
    ''' Stored in the Tag of each contents tree node. NodeType picks the node's open and closed
    ''' icons, and URL is the page path relative to the help folder that opens when the node is
    ''' clicked. An empty URL means a click does nothing.
    ''' </summary>
    Protected Friend Class NodeInfo
        Protected Friend NodeType As NodeTypeEnum
        Protected Friend URL As String
        Protected Friend Node As Infragistics.Win.UltraWinTree.UltraTreeNode

        Protected Friend Sub New(ByVal Node As Infragistics.Win.UltraWinTree.UltraTreeNode, _
                                 ByVal NodeType As NodeTypeEnum, _
                                 ByVal URL As String)
            Me.NodeType = NodeType
            Me.URL = URL
            Me.Node = Node
        End Sub
        ''' <summary>
        ''' One value for each element name accepted in the contents section. Each value has its own
        ''' open and closed icon.
        ''' </summary>
        Protected Friend Enum NodeTypeEnum
            Book
            Section
            Chapter
            Topic
            SubTopic
        End Enum
    End Class

    Private m_HelpSiteURL As String
    ''' <summary>
    ''' Path of the page most recently requested, always written with forward slashes because the
    ''' URL setter converts them before storing.
    ''' </summary>
    Private m_URL As String
    ''' <summary>
    ''' Local help folder. Tree, search and cross-reference URLs are relative to it and are joined
    ''' to it with a backslash.
    ''' </summary>
    Private m_BaseFolder As String
    Private m_HelpName As String
    ''' <summary>
    ''' In-memory copy of Contents.xml, filled by LoadHelp or by a fresh download, and handed to the
    ''' search on every query.
    ''' </summary>
    Private ContentsMS As MemoryStream
    ''' <summary>
    ''' Visited page paths. Back and Forward only move urlHistoryPoint; other navigations append and
    ''' move the point to the end without dropping later entries, so with [A,B,C] at point 0,
    ''' opening D gives [A,B,C,D] at point 3.
    ''' </summary>
    Private urlHistory As List(Of String)
    Private urlHistoryPoint As Integer
    Private BackOrForwardButtonHit As Boolean
    ''' <summary>
    ''' Maps "alias/id", or just "id" when no alias is given, to a page URL relative to the help
    ''' folder. Filled from the crossreference section and used by "cr" links.
    ''' </summary>
    Private CrossReference As New Dictionary(Of String, String)
    ''' <summary>
    ''' Root of the local cache. A server-side path is mapped to a local file by appending it to
    ''' this folder.
    ''' </summary>
    Private LocalHelpDirectory As String
    ''' <summary>
    ''' Version date reported by the server. A cached Contents.xml created before this date makes
    ''' Display wipe the whole cache.
    ''' </summary>
    Private HelpCreateDate As DateTime

    ''' <summary>
    ''' Raised for "ev" scheme links, with the link's host, so the owner can open the document it
    ''' names.
    ''' </summary>
    Friend Event DocumentRequest(ByVal sender As Object, ByVal e As HelpDocumentRequest_EventArgs)

    Private WithEvents HelpSearch As Search

    Public Property ToolbarVisible() As Boolean
        Get
            Return Me.tbManager.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.tbManager.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' True when the contents tree panel (Panel1) is expanded.
    ''' </summary>
    Public Property ContentVisible As Boolean
        Get
            Return Not Me.SplitContainer.Panel1Collapsed
        End Get
        Set(ByVal value As Boolean)
            Me.SplitContainer.Panel1Collapsed = Not value
        End Set
    End Property


    Public Property URL() As String
        Get
            Return Me.m_URL
        End Get
        Set(ByVal value As String)
            ' Backslashes become forward slashes before anything else, so "C:\L\Help\a.xaml" is
            ' stored and added to history as "C:/L/Help/a.xaml".
            value = value.Replace("\", "/")
            ' An empty value is ignored and the current document stays.
            If value <> "" Then
                ' Passing True means a page downloaded here also queues a download of its sibling
                ' Images folder. The parser base URI is the page's own folder with a trailing
                ' slash, so relative image sources in the XAML resolve there.
                Try
                    'Make sure that the file is there
                    Me.GetHelpFileFromServerIfRequired(value, True)

                    ' Load Xaml file
                    Using XamlFile As FileStream = New FileStream(value, FileMode.Open, FileAccess.Read)
                        ' Create a parser context for support file.
                        Dim pc As ParserContext = New ParserContext()
                        ' Point the base Uri to the application folder
                        pc.BaseUri = New Uri(Path.GetDirectoryName(value) & "/")
                        ' Load Xaml file into the ParserContext
                        Me.FlowDocumentReader.Document = CType(XamlReader.Load(XamlFile, pc), System.Windows.Documents.FlowDocument)
                    End Using

                    ' Each load creates a new FlowDocument, so the hyperlink handler must be
                    ' attached again every time, or links would not reach
                    ' Hyperlink_RequestNavigate.
                    Me.FlowDocumentReader.Document.AddHandler(System.Windows.Documents.Hyperlink.RequestNavigateEvent, New RequestNavigateEventHandler(AddressOf Hyperlink_RequestNavigate))
                Catch ex As Exception
                    ' Any download or parse failure is reported here and not rethrown.
                    MessageBox.Show("Cannot locate " & value & " - " & ex.Message, "Display help")
                End Try
                ' Assigned even after a failure, so the stored URL is the last page requested.
                Me.m_URL = value
            End If

        End Set
    End Property

    ''' <summary>
    ''' Current URL up to and including its last "/": "C:/L/Help/Topics/a.xaml" gives
    ''' "C:/L/Help/Topics/". With no "/", Pos is -1 and the result is empty.
    ''' </summary>
    Private ReadOnly Property URLRoot As String
        Get
            Dim Pos As Integer = Me.URL.LastIndexOf("/")
            Return Mid(Me.URL, 1, Pos + 1)
        End Get
    End Property

    ''' <summary>
    ''' The form cannot be constructed unless the cache folder exists or can be created; that
    ''' failure becomes an ApplicationException.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Cache folder is a "Help" folder under the user's local application data.
        Me.LocalHelpDirectory = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) _
            & "\Tortenix\Ensemble", "Help")
        Try
            Dim dirInfo As New IO.DirectoryInfo(Me.LocalHelpDirectory)
            If Not dirInfo.Exists Then
                dirInfo.Create()
            End If
        Catch ex As Exception
            Throw New ApplicationException("Error Creating Local Help Directory  " & Me.LocalHelpDirectory)
        End Try

        ' Failures while setting the icon, top-most state or panel visibility are ignored.
        Try
            Me.TopMost = True
            Me.Icon = Icon.FromHandle(My.Resources.Help16.GetHicon)
            Me.ContentVisible = True
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Entry point. HelpName selects the help set on the server and is the window title. SubFolder,
    ''' when given, is the text of a top-level contents node whose page opens instead of the start
    ''' page.
    ''' </summary>
    Public Sub Display(ByVal HelpSiteURL As String, ByVal HelpName As String, Optional ByVal SubFolder As String = "")
        Me.Text = HelpName
        Me.m_HelpName = HelpName
        Me.m_HelpSiteURL = HelpSiteURL
        If Mid(Me.m_HelpSiteURL, Me.m_HelpSiteURL.Length, 1) <> "/" Then
            Me.m_HelpSiteURL = Me.m_HelpSiteURL & "/"
        End If

        'Check if contents file is out of date on local machine
        Try
            ' Asks the server for the help set's version date before touching the cache.
            Using Proxy As New TortenixHelp()
                Me.HelpCreateDate = Proxy.GetHelpVersionDate(Me.m_HelpName)
            End Using

            'If the local contents file is missing or older than the server version, fetch it again
            Dim filInfo As New IO.FileInfo(IO.Path.Combine(Me.LocalHelpDirectory, "Contents.xml"))
            ' A missing Contents.xml is fetched with Recursive True, like any page.
            If Not filInfo.Exists Then
                Me.GetHelpFileFromServerIfRequired(IO.Path.Combine(Me.LocalHelpDirectory, "Contents.xml"), True)
            Else
                ' The cache counts as stale when the local Contents.xml was created before the
                ' server date. Deleting and recreating the whole folder makes every page and image
                ' download again on first use.
                If filInfo.CreationTime < Me.HelpCreateDate Then
                    Try
                        Dim dirInfo As New IO.DirectoryInfo(Me.LocalHelpDirectory)
                        dirInfo.Delete(True)
                        dirInfo.Create()
                        Me.GetHelpFileFromServerIfRequired(IO.Path.Combine(Me.LocalHelpDirectory, "Contents.xml"), True)
                    Catch ex As Exception
                        ' Becomes an ApplicationException that the outer handler shows as a
                        ' message.
                        Throw New ApplicationException("Error Creating Local Help Directory")
                    End Try
                End If
            End If

        Catch ex As Exception
            ' Errors are only shown; LoadHelp still runs on whatever the cache holds.
            MessageBox.Show("There is a problem with the Help Contents file - " & ex.Message, "Open Contents")
        End Try

        LoadHelp(Me.LocalHelpDirectory, HelpName, SubFolder)


    End Sub
    ''' <summary>
    ''' Rebuilds the reader, reads Contents.xml once into memory, fills the tree and cross-reference
    ''' table, opens Help.xaml and resets history to that one page. A matching SubFolder then
    ''' replaces that page and restarts history from it.
    ''' </summary>
    Private Sub LoadHelp(ByVal HelpLocation As String, ByVal HelpName As String, Optional ByVal SubFolder As String = "")

        Me.Text = HelpName
        Me.m_HelpSiteURL = "http://"
        Me.m_HelpName = HelpName

        ' Instantiate a FlowDocumentReader object for use in the new window.
        Me.FlowDocumentReader = New System.Windows.Controls.FlowDocumentReader()
        ' A new reader is hosted on each call. The URL setter writes into it, so this must happen
        ' before URL is assigned.
        Me.WPFElementHost.Child = Me.FlowDocumentReader
        Me.FlowDocumentReader.ViewingMode = System.Windows.Controls.FlowDocumentReaderViewingMode.Scroll
        Me.FlowDocumentReader.Zoom = 100

        Dim XMLSettings As XmlReaderSettings = New XmlReaderSettings()
        ' Fragment conformance allows several top-level elements, such as sibling contents and
        ' crossreference sections.
        XMLSettings.ConformanceLevel = ConformanceLevel.Fragment
        XMLSettings.IgnoreWhitespace = True
        XMLSettings.IgnoreComments = True

        ' All relative navigation joins onto this folder.
        Me.m_BaseFolder = HelpLocation

        Try
            'Just Read the contents once
            Using ContentsFS As New FileStream(HelpLocation & "\Contents.xml", FileMode.Open, FileAccess.Read, FileShare.Read)
                'Load Memory stream for each document as we need fastest response time
                Dim bytes(0 To CInt(ContentsFS.Length - 1)) As Byte
                ' The whole file is read into a byte array so the file closes at once and the same
                ' bytes can be searched later.
                ContentsFS.Read(bytes, 0, CInt(ContentsFS.Length))
                Me.ContentsMS = New IO.MemoryStream(bytes)
            End Using

            ' This reader only walks the top level. ReadSubtree hands each section handler a
            ' reader confined to that element.
            Dim ContentsReader As XmlReader = XmlReader.Create(ContentsMS, XMLSettings)
            Dim NDReader As XmlReader
            ContentsReader.MoveToContent()

            Do
                ' Element names are compared in lower case, so "Contents" and "contents" both
                ' match.
                If ContentsReader.NodeType = XmlNodeType.Element AndAlso ContentsReader.Name.ToLower = "contents" Then
                    NDReader = ContentsReader.ReadSubtree()
                    Me.ReadContentsXMLNode(NDReader, Me.tvContents)
                End If

                If ContentsReader.NodeType = XmlNodeType.Element AndAlso ContentsReader.Name.ToLower = "crossreference" Then
                    NDReader = ContentsReader.ReadSubtree()
                    Me.ReadCrossReferenceXMLNode(NDReader)
                End If

            Loop While ContentsReader.Read()

        Catch ex As Exception
            ' Parse errors are reported, but the start page is still opened.
            MessageBox.Show("There is a problem with the Help Contents file - " & ex.Message, "Open Contents")
        End Try

        ' The start page is always Help.xaml in the cache folder. History becomes a single entry
        ' at index 0, so both arrow buttons show their other image.
        Me.URL = IO.Path.Combine(HelpLocation, "Help.xaml")
        Me.urlHistory = New List(Of String)
        Me.urlHistory.Add(Me.URL)
        Me.urlHistoryPoint = 0

        Me.SetForwardAndBackButtons()

        ' Only top-level nodes are compared, by exact text. With no match the start page stays.
        If SubFolder <> "" Then
            For Each SectionNode As Infragistics.Win.UltraWinTree.UltraTreeNode In Me.tvContents.Nodes
                If SectionNode.Text = SubFolder Then
                    ' The node's Tag URL is relative, so it is combined with the help folder.
                    Me.URL = IO.Path.Combine(HelpLocation, CType(SectionNode.Tag, NodeInfo).URL)
                    Me.urlHistory = New List(Of String)
                    Me.urlHistory.Add(Me.URL)
                    Me.urlHistoryPoint = 0
                    Me.SetForwardAndBackButtons()
                    Exit Sub
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Does nothing when the local file exists. The server path is the part of LocalFile after the
    ''' cache folder's length, so "C:/L/Help/Topics/a.xaml" with cache "C:\L\Help" gives
    ''' "/Topics/a.xaml". LocalFile must therefore begin with a path as long as LocalHelpDirectory.
    ''' </summary>
    Private Sub GetHelpFileFromServerIfRequired(ByVal LocalFile As String, ByVal Recursive As Boolean)

        Dim filInfo As New IO.FileInfo(LocalFile)
        If Not filInfo.Exists Then
            'need get from Server
            Dim ServerFile As String = Mid(LocalFile, Me.LocalHelpDirectory.Length + 1)
            ' Parent folders are created so that nested paths can be written.
            Dim dirInfo As New IO.DirectoryInfo(IO.Path.GetDirectoryName(LocalFile))
            If Not dirInfo.Exists Then
                dirInfo.Create()
            End If
            Dim bytes() As Byte
            Using Proxy As New TortenixHelp
                bytes = Proxy.GetHelpFile(Me.m_HelpName, ServerFile)
            End Using
            ' Exact string comparison with the combined Contents.xml path. Only then is the
            ' downloaded copy also kept as ContentsMS for LoadHelp and search.
            If LocalFile = IO.Path.Combine(Me.LocalHelpDirectory, "Contents.xml") Then
                Me.ContentsMS = New MemoryStream(bytes)
                ' Bytes go straight to the writer's underlying stream, so no text encoding is
                ' applied to them.
                Dim Writer As StreamWriter = New StreamWriter(LocalFile)
                Me.ContentsMS.WriteTo(Writer.BaseStream)
                Writer.Flush()
                Writer.Close()
            Else
                Dim MS As New MemoryStream(bytes)
                Dim Writer As StreamWriter = New StreamWriter(LocalFile)
                MS.WriteTo(Writer.BaseStream)
                Writer.Flush()
                Writer.Close()
            End If

            'Process Images
            If Recursive Then
                Dim bw As BackgroundWorker = New BackgroundWorker
                AddHandler bw.DoWork, AddressOf bwImages_DoWork
                AddHandler bw.RunWorkerCompleted, AddressOf bwImages_RunWorkerCompleted

                bw.RunWorkerAsync(ServerFile)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Recursive. For each start element it adds a tree node under ParentNde with a GUID key and
    ''' placeholder text, fills it from the attributes, then recurses on that element's subtree so
    ''' nested elements become child nodes. ParentNde is Object and used late-bound, which lets it
    ''' be the tree or a node.
    ''' </summary>
    Private Sub ReadContentsXMLNode(ByRef Reader As XmlReader, ByRef ParentNde As Object)

        Dim nde As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim ChildReader As XmlReader

        If Not (Reader Is Nothing) Then
            Reader.MoveToContent()
            Do While Reader.Read()
                If Reader.IsStartElement Then
                    ' A fresh GUID gives each node a unique key. An element with an unknown name
                    ' keeps the "NewNode" text and gets no Tag.
                    nde = ParentNde.nodes.add(Guid.NewGuid().ToString, "NewNode")

                    Try
                        Select Case Reader.Name.ToLower
                            Case "book"
                                Me.ReadContentsAttributes(NodeInfo.NodeTypeEnum.Book, nde, Reader)
                                nde.LeftImages.Add(My.Resources.BookClosed)

                            Case "section"
                                Me.ReadContentsAttributes(NodeInfo.NodeTypeEnum.Section, nde, Reader)
                                nde.LeftImages.Add(My.Resources.SectionClosed)
                            Case "chapter"
                                Me.ReadContentsAttributes(NodeInfo.NodeTypeEnum.Chapter, nde, Reader)
                                nde.LeftImages.Add(My.Resources.ChapterClosed)
                            Case "topic"
                                Me.ReadContentsAttributes(NodeInfo.NodeTypeEnum.Topic, nde, Reader)
                                nde.LeftImages.Add(My.Resources.TopicClosed)
                            Case "subtopic"
                                Me.ReadContentsAttributes(NodeInfo.NodeTypeEnum.SubTopic, nde, Reader)
                                nde.LeftImages.Add(My.Resources.SubTopicClosed)
                        End Select
                    Catch ex As Exception
                        ' The failure is reported, but the node stays and its children are still
                        ' read.
                        MessageBox.Show(ex.Message & " while reading a " & Reader.Name.ToLower, "Read Node")

                    End Try


                    ' The child reader ends at this element's end tag, which stops the recursion
                    ' for this branch.
                    ChildReader = Reader.ReadSubtree()
                    Me.ReadContentsXMLNode(ChildReader, nde)
                End If

            Loop
        End If
    End Sub

    ''' <summary>
    ''' Copies "title" into the node text and "url" into the NodeInfo; other attributes are ignored.
    ''' The NodeInfo becomes the node's Tag.
    ''' </summary>
    Private Sub ReadContentsAttributes(ByVal NodeType As NodeInfo.NodeTypeEnum, _
                                       ByVal nde As Infragistics.Win.UltraWinTree.UltraTreeNode, _
                                       ByVal Reader As XmlReader)
        Dim Info As New NodeInfo(nde, NodeType, "")

        While Reader.MoveToNextAttribute() ' Read the attributes.
            Select Case Reader.Name.ToLower
                Case "title"
                    nde.Text = Reader.Value
                Case "url"
                    Info.URL = Reader.Value
            End Select
        End While
        ' Back up to the element in case it is needed.
        nde.Tag = Info
        ' Returns from the attributes to the element so that the caller's ReadSubtree starts on
        ' the element itself.
        Reader.MoveToElement()
    End Sub

    ''' <summary>
    ''' Same recursive walk as the contents reader, but only "reference" elements are recorded, at
    ''' any depth.
    ''' </summary>
    Private Sub ReadCrossReferenceXMLNode(ByRef Reader As XmlReader)
        If Not (Reader Is Nothing) Then
            Reader.MoveToContent()
            Do While Reader.Read()
                If Reader.IsStartElement Then

                    Try
                        Select Case Reader.Name.ToLower
                            Case "reference"
                                Me.ReadCrossReferenceAttributes(NodeInfo.NodeTypeEnum.Book, Reader)

                        End Select
                    Catch ex As Exception
                        MessageBox.Show(ex.Message & " while reading a " & Reader.Name.ToLower, "Read Node")

                    End Try
                    Dim ChildReader As XmlReader = Reader.ReadSubtree()
                    Me.ReadCrossReferenceXMLNode(ChildReader)
                End If

            Loop
        End If
    End Sub

    ''' <summary>
    ''' Key example: alias="gl", id="12" gives "gl/12", and no alias gives "12". A missing url
    ''' stores "". Dictionary.Add throws on a duplicate key, and the caller catches and reports it.
    ''' </summary>
    Private Sub ReadCrossReferenceAttributes(ByVal NodeType As NodeInfo.NodeTypeEnum, ByVal Reader As XmlReader)
        Dim Title As String
        Dim URL As String = ""

        Dim SourceKey As String = ""
        Dim [Type] As String = ""
        Dim [Alias] As String = ""
        Dim ID As String = ""
        Dim FullAlias As String

        While Reader.MoveToNextAttribute() ' Read the attributes.
            Select Case Reader.Name.ToLower
                Case "title"
                    Title = Reader.Value
                Case "url"
                    URL = Reader.Value
                Case "sourcekey"
                    SourceKey = Reader.Value
                Case "type"
                    [Type] = Reader.Value
                Case "alias"
                    [Alias] = Reader.Value
                Case "id"
                    ID = Reader.Value
            End Select
        End While

        If [Alias] <> "" Then
            FullAlias = [Alias] & "/" & ID
        Else
            FullAlias = ID
        End If

        Me.CrossReference.Add(FullAlias, URL)
        ' Leaves the reader on the element, as the caller's ReadSubtree needs.
        Reader.MoveToElement()
    End Sub

    Private Sub btnCloseContents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseContents.Click
        Me.ContentVisible = False
    End Sub

    ''' <summary>
    ''' Dispatches on the key of the clicked tool.
    ''' </summary>
    Private Sub tbManager_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick
        Select Case e.Tool.Key
            Case "Back"
                ' Back moves the index without changing the list, then reloads that entry.
                If Me.urlHistoryPoint > 0 Then
                    Me.BackOrForwardButtonHit = True
                    Me.urlHistoryPoint -= 1
                    Me.URL = Me.urlHistory(Me.urlHistoryPoint)
                    Me.SetForwardAndBackButtons()
                    Me.BackOrForwardButtonHit = False
                End If
            Case "Forward"
                ' Forward is allowed only when a later entry exists.
                If Me.urlHistoryPoint < Me.urlHistory.Count - 1 Then
                    Me.BackOrForwardButtonHit = True
                    Me.urlHistoryPoint += 1
                    Me.URL = Me.urlHistory(Me.urlHistoryPoint)
                    Me.SetForwardAndBackButtons()
                    Me.BackOrForwardButtonHit = False
                    Me.SetForwardAndBackButtons()
                    Me.BackOrForwardButtonHit = False
                End If

            Case "Stop"

            ' Reloads the current history entry from disk.
            Case "Refresh"
                Me.BackOrForwardButtonHit = True

                Me.URL = Me.urlHistory(Me.urlHistoryPoint)
                SetForwardAndBackButtons()
            Case "Home"
                ' Home adds the start page as a new history entry.
                Me.URL = Me.m_BaseFolder & "\Help.xaml"
                Me.urlHistory.Add(Me.URL)
                Me.urlHistoryPoint = Me.urlHistory.Count - 1
                Me.SetForwardAndBackButtons()

            Case "Print"
                ' TopMost is cleared while the print dialog is open and restored afterwards. The
                ' live document is paginated and printed, then the current history page is loaded
                ' again.
                Dim OnTopFlag As Boolean = Me.TopMost
                Me.TopMost = False
                Dim Printer As New System.Windows.Controls.PrintDialog()
                If Printer.ShowDialog() = True Then

                    Dim idpPaginator As System.Windows.Documents.IDocumentPaginatorSource = Me.FlowDocumentReader.Document
                    Dim paginator As System.Windows.Documents.DocumentPaginator = idpPaginator.DocumentPaginator
                    Printer.PrintDocument(paginator, "Help Document")

                End If
                Me.TopMost = OnTopFlag

                Me.URL = Me.urlHistory(Me.urlHistoryPoint)


            Case "Contents"
                ' Toggles the panel, its book icon and the width, 500 closed or 850 open. On
                ' opening, if the computed corner passes the primary screen's width, Left becomes
                ' screen width minus 850 when positive; on a 1920 screen that is 1070.
                If Me.ContentVisible Then
                    Me.ContentVisible = False
                    e.Tool.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.BookClosed
                    Me.Width = 500
                Else
                    Me.ContentVisible = True
                    e.Tool.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.BookOpen
                    Me.Width = 850
                    Dim Ptx As Point = Me.PointToScreen(New Point(Me.Left + Me.Width, Me.Height + Me.Top))
                    If Ptx.X > Screen.PrimaryScreen.Bounds.Width Then
                        Dim NewLeft As Integer = Screen.PrimaryScreen.Bounds.Width - Me.Width
                        If NewLeft > 0 Then
                            Me.Left = NewLeft
                        End If
                    ElseIf Me.Left < 0 Then
                        Me.Left = 0
                    End If
                End If

            Case "OnTop"
                ' Swaps the pin image together with the top-most state.
                If Me.TopMost Then
                    e.Tool.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.PinOut
                    Me.TopMost = False
                Else
                    e.Tool.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.PinIn
                    Me.TopMost = True
                End If

            ' A new Search is made for each query and runs the box text against ContentsMS. The
            ' result document is shown directly, without changing URL or history; its links come
            ' back through search_NavigateTo.
            Case "btnSearch"
                Dim Searcher As New Search
                AddHandler Searcher.NavigateTo, AddressOf search_NavigateTo
                Dim Doc As System.Windows.Documents.FlowDocument = Searcher.PerformSearch(Me.ContentsMS, CType(Me.tbManager.Tools("Search"), Infragistics.Win.UltraWinToolbars.TextBoxTool).Text)
                If Not Doc Is Nothing Then
                    Me.FlowDocumentReader.Document = Doc

                End If
        End Select
    End Sub


    ''' <summary>
    ''' The link's original string is relative to the help folder. The page is loaded and appended
    ''' to history.
    ''' </summary>
    Private Sub search_NavigateTo(ByVal Sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim Link As System.Windows.Documents.Hyperlink = CType(e.Source, System.Windows.Documents.Hyperlink)
        Me.URL = Me.m_BaseFolder & "\" & Link.NavigateUri.OriginalString

        Me.urlHistory.Add(Me.URL)
        Me.urlHistoryPoint = Me.urlHistory.Count() - 1
    End Sub

    ''' <summary>
    ''' Swaps to the closed icon matching the node's type. Every node reaching here needs a NodeInfo
    ''' Tag for the cast.
    ''' </summary>
    Private Sub tvContents_AfterCollapse(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinTree.NodeEventArgs) Handles tvContents.AfterCollapse
        Dim NodeInfo As NodeInfo = CType(e.TreeNode.Tag, NodeInfo)
        Select Case NodeInfo.NodeType
            Case frmHelp.NodeInfo.NodeTypeEnum.Book
                e.TreeNode.LeftImages.Clear()
                e.TreeNode.LeftImages.Add(My.Resources.BookClosed)
            Case frmHelp.NodeInfo.NodeTypeEnum.Section
                e.TreeNode.LeftImages.Clear()
                e.TreeNode.LeftImages.Add(My.Resources.SectionClosed)
            Case frmHelp.NodeInfo.NodeTypeEnum.Chapter
                e.TreeNode.LeftImages.Clear()
                e.TreeNode.LeftImages.Add(My.Resources.ChapterClosed)
            Case frmHelp.NodeInfo.NodeTypeEnum.Topic
                e.TreeNode.LeftImages.Clear()
                e.TreeNode.LeftImages.Add(My.Resources.TopicClosed)
            Case frmHelp.NodeInfo.NodeTypeEnum.SubTopic
                e.TreeNode.LeftImages.Clear()
                e.TreeNode.LeftImages.Add(My.Resources.SubTopicClosed)
        End Select

    End Sub

    ''' <summary>
    ''' Mirror of AfterCollapse, showing the open icon instead.
    ''' </summary>
    Private Sub tvContents_AfterExpand(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTree.NodeEventArgs) Handles tvContents.AfterExpand

        Dim NodeInfo As NodeInfo = CType(e.TreeNode.Tag, NodeInfo)

        Select Case NodeInfo.NodeType
            Case frmHelp.NodeInfo.NodeTypeEnum.Book
                e.TreeNode.LeftImages.Clear()
                e.TreeNode.LeftImages.Add(My.Resources.BookOpen)
            Case frmHelp.NodeInfo.NodeTypeEnum.Section
                e.TreeNode.LeftImages.Clear()
                e.TreeNode.LeftImages.Add(My.Resources.SectionOpen)
            Case frmHelp.NodeInfo.NodeTypeEnum.Chapter
                e.TreeNode.LeftImages.Clear()
                e.TreeNode.LeftImages.Add(My.Resources.ChapterOpen)
            Case frmHelp.NodeInfo.NodeTypeEnum.Topic
                e.TreeNode.LeftImages.Clear()
                e.TreeNode.LeftImages.Add(My.Resources.TopicOpen)
            Case frmHelp.NodeInfo.NodeTypeEnum.SubTopic
                e.TreeNode.LeftImages.Clear()
                e.TreeNode.LeftImages.Add(My.Resources.SubTopicOpen)
        End Select
    End Sub

    ''' <summary>
    ''' Only nodes with a non-empty URL navigate; each one loads the page, appends it to history and
    ''' refreshes the arrow images. Errors, such as a Tag that is not a NodeInfo, are shown as a
    ''' message.
    ''' </summary>
    Private Sub tvContents_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvContents.MouseClick
        Dim Node As Infragistics.Win.UltraWinTree.UltraTreeNode
        Try
            Node = Me.tvContents.GetNodeFromPoint(e.X, e.Y)
            If Not Node Is Nothing Then
                Dim Info As NodeInfo = CType(Node.Tag, NodeInfo)
                If Info.URL <> "" Then

                    Me.URL = Me.m_BaseFolder & "\" & Info.URL

                    Me.urlHistory.Add(Me.URL)
                    Me.urlHistoryPoint = Me.urlHistory.Count - 1
                    Me.SetForwardAndBackButtons()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Only changes the arrow images; clicks are guarded separately by the index checks. With three
    ''' entries at index 1 both arrows are active, and at index 2 Forward shows next_d_vista.
    ''' </summary>
    Private Sub SetForwardAndBackButtons()

        If Me.urlHistoryPoint > 0 Then
            Me.tbManager.Tools("Back").SharedProps.AppearancesSmall.Appearance.Image = My.Resources.prev_vista
        Else
            Me.tbManager.Tools("Back").SharedProps.AppearancesSmall.Appearance.Image = My.Resources.prev_d_vista
        End If

        If Me.urlHistoryPoint < Me.urlHistory.Count - 1 Then
            Me.tbManager.Tools("Forward").SharedProps.AppearancesSmall.Appearance.Image = My.Resources.next_vista
        Else
            Me.tbManager.Tools("Forward").SharedProps.AppearancesSmall.Appearance.Image = My.Resources.next_d_vista
        End If
    End Sub

    ''' <summary>
    ''' Routes a clicked link by its form. "ev" raises DocumentRequest; "cr" looks up the
    ''' cross-reference table by the URI's LocalPath. Other absolute links open a video player for
    ''' YouTube addresses or are loaded locally. A relative link starting "./library/" opens in the
    ''' browser, and any other relative link resolves against the current page.
    ''' </summary>
    Private Sub Hyperlink_RequestNavigate(ByVal sender As Object, ByVal e As RequestNavigateEventArgs)
        Try
            If e.Uri.IsAbsoluteUri Then
                If e.Uri.Scheme = "ev" Then
                    RaiseEvent DocumentRequest(Me, New HelpDocumentRequest_EventArgs(e.Uri.Host))

                ElseIf e.Uri.Scheme = "cr" Then
                    If Me.CrossReference.ContainsKey(e.Uri.LocalPath) Then
                        Dim URL As String = Me.CrossReference(e.Uri.LocalPath)

                        Me.URL = Me.m_BaseFolder & "\" & URL
                        ' A cross-reference target is relative to the help folder and is added to
                        ' history.
                        Me.urlHistory.Add(Me.URL)
                        Me.urlHistoryPoint = Me.urlHistory.Count - 1

                    Else
                        MessageBox.Show("We are sorry but this link is not available", "Cross Reference", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                Else

                    ' Reassemble the base location with the document name
                    'cannot have uri not relative to application point error
                    If e.Uri.OriginalString.IndexOf("//youtu") >= 0 _
                        Or e.Uri.OriginalString.IndexOf("//www.youtu") >= 0 Then

                        ' YouTube links, matched by substring on the original string, open in a
                        ' separate player window.
                        Me.DisplayYouTubeVideo(e.Uri)
                    Else
                        ' Combining with an absolute link yields that link, and its LocalPath is
                        ' loaded. This branch adds nothing to history.
                        Dim RootURI As New Uri(Me.URL, UriKind.Absolute)
                        Me.URL = New Uri(RootURI, e.Uri.OriginalString).LocalPath
                    End If

                End If
            Else
                ' The prefix is exactly 10 characters. Such links open in the default browser at
                ' an online resource address built from the help name and the link text.
                If Mid(e.Uri.OriginalString, 1, 10) = "./library/" Then
                    Dim NewUrl As String = ""
                    Dim RootURI As New Uri(Me.URL, UriKind.Absolute)

                    NewUrl = New Uri("http://www.vendor.example/OnlineHelp/" & _
                                      Me.m_HelpName & _
                                      "/Resources/" & e.Uri.OriginalString).AbsoluteUri
                    System.Diagnostics.Process.Start(NewUrl)

                Else
                    ' Resolves against the current page: "C:/L/Help/Topics/a.xaml" with "b.xaml"
                    ' gives "C:\L\Help\Topics\b.xaml", which the URL setter turns back to forward
                    ' slashes before history stores it.
                    Dim RootURI As New Uri(Me.URL, UriKind.Absolute)
                    Me.URL = New Uri(RootURI, e.Uri.OriginalString).LocalPath
                    Me.urlHistory.Add(Me.URL)
                    Me.urlHistoryPoint = Me.urlHistory.Count - 1
                End If


            End If

        Catch ex As Exception
            ' Any routing or loading failure ends here as a message.
            MessageBox.Show("Cannot navigate to requested page - " & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Unpins the help window, both its pin image and TopMost, then opens a new player form on the
    ''' link's original string.
    ''' </summary>
    Private Sub DisplayYouTubeVideo(ByVal uri As Uri)
        'Set Form to show off project
        Me.tbManager.Tools("OnTop").SharedProps.AppearancesSmall.Appearance.Image = My.Resources.PinOut
        Me.TopMost = False

        Dim YouTubeForm As New winVideoPlayer

        YouTubeForm.Display(uri.OriginalString)

    End Sub

    Private Sub frmHelp_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' A one-pixel width change once the form is first shown raises a resize of the form and
        ' its hosted content.
        Me.Width = Me.Width + 1
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. "/Topics/a.xaml" becomes "/Topics/Images" and "/Help.xaml"
    ''' becomes "/Images". Contents.xml arrives as "\Contents.xml", has no "/", and so does nothing.
    ''' Each listed image is fetched if missing. Result is 1 when the server listed any images,
    ''' otherwise 0.
    ''' </summary>
    Private Sub bwImages_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)

        Dim ServerFile As String = CStr(e.Argument)
        Dim Pos As Integer = ServerFile.LastIndexOf("/")

        If Pos >= 0 Then
            ServerFile = Mid(ServerFile, 1, ServerFile.LastIndexOf("/")) & "/Images"

            Dim ImageFiles() As String
            Using Proxy As New TortenixHelp()
                ImageFiles = Proxy.GetHelpImageList(Me.m_HelpName, ServerFile)
            End Using

            If ImageFiles.Length > 0 Then

                Dim LocalDirectory As String = Me.LocalHelpDirectory & ServerFile
                Dim dirInfo As New IO.DirectoryInfo(LocalDirectory)
                If Not dirInfo.Exists Then
                    dirInfo.Create()
                End If

                For Each Image As String In ImageFiles
                    Dim Localfile As String = Me.LocalHelpDirectory & ServerFile & "/" & Image
                    Me.GetHelpFileFromServerIfRequired(Localfile, False)
                Next

                ' Tells the completion handler that images were downloaded and the page should be
                ' reloaded.
                e.Result = 1
            Else
                e.Result = 0
            End If
        End If

    End Sub

    Private Sub bwImages_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)

        ' Error is tested first because reading Result after a failed worker throws. A reload lets
        ' the current page pick up the images now in the cache.
        If e.Error Is Nothing AndAlso e.Result = 1 Then
            Me.URL = Me.m_URL
        End If


    End Sub
End Class
