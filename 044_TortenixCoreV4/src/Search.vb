' Searches an XML help contents stream for a free-text question and renders the matches as a WPF
' FlowDocument of icon-and-hyperlink entries. PerformSearch turns the question into stemmed
' keywords and walks every "contents" element. ReadXMLNode recurses through nested elements
' through subtree readers. ReadAttributes scores each element's title and stores hits in the
' shared tbResults table, which BuildHelpPage then reads to lay out the page. Because tbResults is
' rebuilt at the start of each PerformSearch, one search must finish before the next begins.
' Hyperlink clicks come back out as NavigateTo.
Option Strict Off
Imports System.Xml
Imports System.Windows.MessageBox
Imports System.Collections.Generic
Imports System.Windows.Documents
Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports System.Windows.Controls
Imports System.Reflection
Imports System.IO
Public Class Search
    ''' <summary>
    ''' Holds one row per matching element for the current search only: it is created in
    ''' PerformSearch, filled by ReadAttributes and read by BuildHelpPage.
    ''' </summary>
    Private tbResults As DataTable
    Public Event NavigateTo(ByVal Sender As Object, ByVal e As System.Windows.RoutedEventArgs)


    Public Function PerformSearch(ByVal ContentsMS As MemoryStream, ByVal Question As String) As FlowDocument
        tbResults = New DataTable("tbResults")
        tbResults.Columns.Add(New DataColumn("NoOfKeyWords", Type.GetType("System.Int16")))
        tbResults.Columns.Add(New DataColumn("HelpType", Type.GetType("System.String")))
        tbResults.Columns.Add(New DataColumn("HelpURL", Type.GetType("System.String")))
        tbResults.Columns.Add(New DataColumn("HelpText", Type.GetType("System.String")))
        tbResults.Columns.Add(New DataColumn("HelpTypeNo", Type.GetType("System.Int16")))

        Dim Pages As FlowDocument
        Question = Question.ToLower
        Dim KeyWords As List(Of String) = New List(Of String)
        ' Splits on single spaces only, so punctuation stays attached to a word ("print?" stays
        ' "print?"). Doubled spaces add empty keywords, which can never match because
        ' ReadAttributes skips empty title words.
        Dim Parts() As String = Question.Split(New Char() {" "c})
        For Each p As String In Parts
            Select Case p
                ' Stop words fall into this empty branch, so they never become keywords.
                Case "a", "for", "and", "how", "do", "i", "what", "each", "when", "can"
                Case Else
                    KeyWords.Add(StripEndings(p))
            End Select
        Next

        Dim xmlSets As XmlReaderSettings
        Dim Reader As XmlReader

        xmlSets = New XmlReaderSettings()
        ' Fragment conformance lets the stream hold several top-level elements instead of exactly
        ' one root.
        xmlSets.ConformanceLevel = ConformanceLevel.Fragment
        xmlSets.IgnoreWhitespace = True
        xmlSets.IgnoreComments = True
        ' The reader starts at the stream's current position, so rewinding is needed if the caller
        ' has already written or read the stream.
        ContentsMS.Seek(0, SeekOrigin.Begin)
        Reader = XmlReader.Create(ContentsMS, xmlSets)

        Reader.MoveToContent()
        ' The test sits at the bottom so the node MoveToContent landed on is checked before the
        ' first Read. Only elements named "contents" (any case) are searched.
        Do
            If Reader.NodeType = XmlNodeType.Element AndAlso Reader.Name.ToLower = "contents" Then
                ReadXMLNode(Reader.ReadSubtree, KeyWords)
            End If
        Loop While Reader.Read()

        ' Under Option Strict Off a nonzero count reads as True; with no hits the caller gets
        ' Nothing rather than an empty document.
        If tbResults.Rows.Count Then
            Dim dv As New DataView(tbResults, "", "NoOfKeyWords desc", DataViewRowState.CurrentRows)
            Pages = BuildHelpPage(dv)
        Else
            Pages = Nothing
        End If

        Return Pages
    End Function

    ''' <summary>
    ''' Rough stemming applied to both keywords and title words, so their forms line up. For words
    ''' longer than three letters, a trailing "s" is dropped unless the word ends in "ies", and then
    ''' a trailing "ing" is dropped. Examples: "printing" becomes "print", "reports" becomes
    ''' "report", "settings" becomes "sett", and "queries" is unchanged.
    ''' </summary>
    Private Function StripEndings(ByVal s As String) As String
        If Len(s) > 3 Then
            If Mid$(s, Len(s) - 2, 3) <> "ies" And Mid$(s, Len(s), 1) = "s" Then
                s = Mid$(s, 1, Len(s) - 1)
            End If
            If Mid$(s, Len(s) - 2, 3) = "ing" Then
                s = Mid$(s, 1, Len(s) - 3)
            End If
        End If
        Return s
    End Function

    Private Sub ReadXMLNode(ByRef Reader As XmlReader, ByVal KeyWords As List(Of String))
        If Reader IsNot Nothing Then
            Reader.MoveToContent()
            ' For each start element, its attributes are scored, then its own subtree is walked
            ' recursively. A failure in scoring is shown in a message box and the walk carries on.
            While Reader.Read()
                If Reader.IsStartElement Then
                    Try
                        ReadAttributes(Reader.Name.ToLower, Reader, KeyWords)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message & " while reading a " & Reader.Name.ToLower, "Read Node")
                    End Try
                    ReadXMLNode(Reader.ReadSubtree, KeyWords)
                End If
            End While
        End If
    End Sub

    Private Sub ReadAttributes(ByVal Type As String, ByVal Reader As XmlReader, ByVal KeyWords As List(Of String))
        Dim lcTitle As String = ""
        Dim LcUrl As String = ""
        Dim lnCount As Integer
        Dim pName As String
        While Reader.MoveToNextAttribute
            pName = Reader.Name.ToLower
            Select Case pName
                Case "title"
                    lcTitle = Reader.Value
                Case "url"
                    LcUrl = Reader.Value
            End Select
        End While
        lnCount = 0
        ' An empty separator array makes Split break on any whitespace.
        Dim Parts() As String = lcTitle.Split(New Char() {})
        For Each p As String In Parts
            If p <> "" Then
                For Each w As String In KeyWords
                    If StripEndings(LCase$(p)) = w Then lnCount = lnCount + 1
                Next
            End If
        Next
        ' Elements with no title attribute, or no matching word, are not stored.
        If lnCount Then
            Dim nr As DataRow = tbResults.NewRow()
            nr("NoOfKeyWords") = lnCount
            nr("HelpType") = Type
            nr("HelpURL") = LcUrl
            nr("HelpText") = lcTitle

            ' The numbers rank the hierarchy from book (1) down to subtopic (5). Any other element
            ' name leaves HelpTypeNo as DBNull.
            Select Case Type
                Case "book"
                    nr("HelpTypeNo") = 1
                Case "section"
                    nr("HelpTypeNo") = 2
                Case "chapter"
                    nr("HelpTypeNo") = 3
                Case "topic"
                    nr("HelpTypeNo") = 4
                Case "subtopic"
                    nr("HelpTypeNo") = 5
            End Select
            tbResults.Rows.Add(nr)
        End If
        ' Moves back from the attributes to the element itself, because ReadSubtree in ReadXMLNode
        ' must start on an element node.
        Reader.MoveToElement()
    End Sub


    Private Function BuildHelpPage(ByVal dv As DataView) As FlowDocument
        Dim fd As New System.Windows.Documents.FlowDocument()
        Dim p As New Paragraph()
        Dim rn As Run
        Dim Image1 As Image
        Dim bi3 As BitmapImage

        p.TextAlignment = TextAlignment.Left
        p.FontSize = 22
        p.FontFamily = New FontFamily("Tahoma")
        p.Foreground = Brushes.Orange
        p.Margin = New Thickness(3)
        fd.Blocks.Add(p)
        rn = New Run
        rn.Text = "Search Results"
        p.Inlines.Add(rn)
        p.Inlines.Add(New LineBreak())
        ' Sorting by the HelpType text puts rows with the same type next to each other, which the
        ' heading logic below depends on. The groups then come in alphabetical order: book,
        ' chapter, section, subtopic, topic.
        dv.Sort = "HelpType,HelpTypeNo"
        ' Holds the type of the current group, so a heading is written only when the type changes.
        Dim wks As String = ""
        For Each drv As Object In dv
            p.Inlines.Add(New LineBreak())

            ' drv is typed Object, so row is reached through late binding, which Option Strict Off
            ' allows.
            If drv.row("HelpType") <> wks Then
                rn = New Run
                Select Case drv.row("HelpType")
                    Case "book"
                        rn.Text = "Books"
                    Case "section"
                        rn.Text = "Sections"
                    Case "chapter"
                        rn.Text = "Chapters"
                    Case "topic"
                        rn.Text = "Topics"
                    Case "subtopic"
                        rn.Text = "Sub Topics"
                End Select
                rn.FontSize = 16
                p.Inlines.Add(rn)
                p.Inlines.Add(New LineBreak())
                p.Inlines.Add(New LineBreak())

                wks = drv.row("HelpType")
            End If

            bi3 = New BitmapImage
            bi3.BeginInit()
            Select Case drv.row("HelpType")
                Case "book"
                    ' Icons are embedded resources whose names are built from this class's
                    ' namespace.
                    bi3.StreamSource = Assembly.GetExecutingAssembly().GetManifestResourceStream(Me.GetType().Namespace & ".BookClosed.png")
                Case "section"
                    bi3.StreamSource = Assembly.GetExecutingAssembly().GetManifestResourceStream(Me.GetType().Namespace & ".SectionClosed.png")
                Case "chapter"
                    bi3.StreamSource = Assembly.GetExecutingAssembly().GetManifestResourceStream(Me.GetType().Namespace & ".ChapterClosed.png")
                Case "topic"
                    bi3.StreamSource = Assembly.GetExecutingAssembly().GetManifestResourceStream(Me.GetType().Namespace & ".TopicClosed.png")
                Case "subtopic"
                    bi3.StreamSource = Assembly.GetExecutingAssembly().GetManifestResourceStream(Me.GetType().Namespace & ".SubTopicClosed.png")
            End Select
            bi3.EndInit()

            Image1 = New Image
            Image1.MaxHeight = 16
            Image1.MaxWidth = 16
            Image1.Source = bi3
            Image1.Stretch = Stretch.Uniform
            p.Inlines.Add(Image1)

            rn = New Run
            rn.Text = drv.row("HelpText")
            rn.FontSize = 12

            Dim lnk As New Documents.Hyperlink(rn)
            ' RelativeOrAbsolute accepts relative URLs taken from the contents file as well as
            ' full ones.
            lnk.NavigateUri = New System.Uri(drv.row("HelpURL"), UriKind.RelativeOrAbsolute)
            ' Clicks are routed to HandleHyperlinkClick so the host decides what to do with the
            ' link.
            lnk.AddHandler(Documents.Hyperlink.ClickEvent, New RoutedEventHandler(AddressOf HandleHyperlinkClick))
            p.Inlines.Add(lnk)

            p.Inlines.Add(New LineBreak())

        Next

        Return fd
    End Function

    ''' <summary>
    ''' Re-raises the click with the Search object as sender. The clicked Hyperlink, with its
    ''' NavigateUri, can still be reached through e.Source.
    ''' </summary>
    Private Sub HandleHyperlinkClick(ByVal sender As Object, ByVal e As RoutedEventArgs)
        RaiseEvent NavigateTo(Me, e)
    End Sub

End Class
