' A user control for editing a report comment that merges its own group of tools into a host
' ribbon tab. Those tools insert placeholder tokens such as {He/She} or {Name} at the caret. The
' pronoun tokens are lowercased unless the caret follows sentence-ending punctuation or starts the
' text, and the button captions switch case to match. BuildRibbon must run before the user edits
' or clicks the text, because the edit-mode, caret and insert handlers all read the stored ribbon
' tab. Edits made in edit mode raise Modified, and Preview spell-checks the text and then renders
' it through ReportCommentUtil.GenerateComment.
Imports Tortenix.CoreV4
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinSpellChecker
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.DataObject
Imports Tortenix.Models
Imports Tortenix.DataObject.Models
Public Class TortenixReportComment
    Public Event Modified(sender As Object, e As EventArgs)
    Public Property CommentText As String
        Get
            Return txtComment.Text
        End Get
        Set(value As String)
            txtComment.Text = value
        End Set
    End Property
    ''' <summary>
    ''' Only stores the discipline record and function key in fields; it does not load or change the
    ''' comment text.
    ''' </summary>
    Public Sub Display(FunctionKey As String, tblReportDiscipline As tblReportDiscipline)
        m_tblReportDiscipline = tblReportDiscipline
        m_FunctionKey = FunctionKey

    End Sub
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Runs before the handlers are attached, so dictionary setup happens once when the control
        ' is built.
        initialiseSpellChecker()
        ' Add any initialization after the InitializeComponent() call.
        AddHandler CType(txtComment.Editor, EditorWithText).TextBox.MouseUp, New System.Windows.Forms.MouseEventHandler(AddressOf txtComment_MouseUp)
        AddHandler CType(txtComment.Editor, EditorWithText).TextBox.KeyUp, New System.Windows.Forms.KeyEventHandler(AddressOf txtComment_KeyUp)
    End Sub
    Private m_RibbonTab As RibbonTab
    Private m_tblReportDiscipline As tblReportDiscipline
    Private m_dtoReportCommentLookupList As List(Of dtoReportCommentLookup)
    Private m_FunctionKey As String
    Public Sub BuildRibbon(RibbonTab As RibbonTab)
        m_RibbonTab = RibbonTab
        ' Copies the tools keyed with the "ReportComment_" prefix from this control's own toolbar
        ' into the host tab, so RibbonToolClick sees those same keys.
        CoreFunctions.MergeRibbon("ReportComment_", RibbonTab, tbMain, 0)
        m_RibbonTab.Ribbon.ToolbarsManager.SetContextMenuUltra(txtComment, "ReportComment_PopupComments")
        ' The insert group stays hidden until the comment box enters edit mode, where
        ' AfterEnterEditMode shows it.
        m_RibbonTab.Groups("ReportComment_Insert").Visible = False
        m_RibbonTab.Visible = True
    End Sub

    ''' <summary>
    ''' Returns True only for keys this control handles, so the host can pass any other tool key on
    ''' to other handlers.
    ''' </summary>
    Public Function RibbonToolClick(e As ToolClickEventArgs) As Boolean
        Select Case e.Tool.Key
            Case "ReportComment_HimHer"
                ' The pronoun tokens pass FixCase True so they follow the sentence-case rule,
                ' while {Name} and {Name's} keep their fixed spelling.
                InsertText("{Him/Her}", True)
                Return True
            Case "ReportComment_HisHer"
                InsertText("{His/Her}", True)
                Return True
            Case "ReportComment_HeShe"
                InsertText("{He/She}", True)
                Return True
            Case "ReportComment_HisHers"
                InsertText("{His/Hers}", True)
                Return True
            Case "ReportComment_Name"
                InsertText("{Name}", False)
                Return True
            Case "ReportComment_Names"
                InsertText("{Name's}", False)
                Return True
            Case "ReportComment_Preview"
                UltraSpellChecker1.ShowSpellCheckDialog(txtComment)
                Using dialog = New frmDisplayText
                    ' Renders the comment with a fixed sample name and the value "F", so the
                    ' pronoun placeholders can be seen filled in.
                    dialog.Display("Comment Preview", ReportCommentUtil.GenerateComment("Jane", "F", txtComment.Text))
                    dialog.ShowDialog()
                End Using
                Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' For example, with the caret after "Good work" and no full stop, m_IsUpperCaseRequired is
    ''' False, so "{He/She}" is inserted as "{he/she}".
    ''' </summary>
    Private Sub InsertText(text As String, FixCase As Boolean)
        If FixCase = True AndAlso m_IsUpperCaseRequired = False Then
            text = text.ToLower()
        End If
        ' The caret position is saved before the whole Text is replaced, and the caret is then
        ' placed after the inserted token.
        Dim SelectionStart = txtComment.Editor.SelectionStart
        txtComment.Text = txtComment.Text.Insert(SelectionStart, text)
        txtComment.Editor.SelectionStart = SelectionStart + text.Length 'place cursor at the end of the new text
        ' Recalculates the case because the caret now sits after a token, which is not an
        ' end-of-sentence mark.
        RefreshRequiredCase()
    End Sub

    Public Sub UpdateData()
        'nop
    End Sub
    Private Sub initialiseSpellChecker()
        ' Skips file access while the control is hosted in the designer.
        If Not Me.DesignMode Then
            Try
                UltraSpellChecker1.Mode = Infragistics.Win.UltraWinSpellChecker.SpellCheckingMode.AllControlsOnForm
                UltraSpellChecker1.Dictionary = System.Windows.Forms.Application.StartupPath & "\Dictionaries\uk-english-v2-whole.dict"
                UltraSpellChecker1.UserDictionary = System.Windows.Forms.Application.StartupPath & "\Dictionaries\User.dict"
            Catch ex As Exception
                ' Reached when assigning the dictionary path throws, for example when the file is
                ' absent; the embedded copy is then written to disk and assigned.
                Try
                    Dim di As New System.IO.DirectoryInfo(Application.StartupPath & "\Dictionaries\")
                    If Not di.Exists Then
                        di.Create()
                    End If
                    ' GetManifestResourceStream returns Nothing when no resource has this name,
                    ' and the next line then throws, which lands in the outer catch that reports
                    ' the file as not embedded.
                    Dim sStream As System.IO.Stream = Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(Me.GetType().Namespace + ".uk-english-v2-whole.dict")
                    Dim iBytes(0 To sStream.Length - 1) As Byte
                    sStream.Read(iBytes, 0, sStream.Length)
                    'copy stream to disk
                    Dim mWriter As System.IO.StreamWriter = Nothing
                    Dim fs As System.IO.FileStream = Nothing
                    Try
                        ' FileMode.Create overwrites any existing file of the same name.
                        fs = System.IO.File.Open(Application.StartupPath & "\Dictionaries\uk-english-v2-whole.dict", System.IO.FileMode.Create, System.IO.FileAccess.Write)
                        fs.Write(iBytes, 0, iBytes.Length)
                        fs.Flush()
                        fs.Close()
                        UltraSpellChecker1.Dictionary = System.Windows.Forms.Application.StartupPath & "\Dictionaries\uk-english-v2-whole.dict"
                    Catch ex2 As Exception
                        CoreFunctions.ShowErrorMessage("Problem reading embedded Dictionary file " & ex2.Message, "Spell Checker")
                    Finally
                        If fs IsNot Nothing Then fs.Close() : fs.Dispose()
                        If sStream IsNot Nothing Then sStream.Dispose()
                    End Try
                Catch ex4 As Exception
                    CoreFunctions.ShowErrorMessage("The Dictionary file has not been embedded", "Spell Checker")
                End Try

            End Try
        End If
    End Sub
    Private Sub txtComment_AfterEnterEditMode(sender As Object, e As EventArgs) Handles txtComment.AfterEnterEditMode
        ' Also brings this tab to the front, so the insert tools are visible while typing.
        m_RibbonTab.Groups("ReportComment_Insert").Visible = True
        m_RibbonTab.Ribbon.SelectedTab = m_RibbonTab
    End Sub

    Private Sub txtComment_AfterExitEditMode(sender As Object, e As EventArgs) Handles txtComment.AfterExitEditMode
        m_RibbonTab.Groups("ReportComment_Insert").Visible = False
    End Sub
    Private Sub txtComment_TextChanged(sender As Object, e As EventArgs) Handles txtComment.TextChanged
        ' Text set through CommentText outside edit mode does not raise Modified; only edits made
        ' while editing the box do.
        If txtComment.IsInEditMode Then
            RefreshRequiredCase()
            RaiseEvent Modified(sender, e)
        End If
    End Sub
    ''' <summary>
    ''' Depending on whether the previous punctuation mark was a end of sentence punctuation mark or not.
    ''' We traverse backwards until we hit a end of sentence punctuation mark or we hit a 
    ''' non word character (beginning of a sentence) or we hit a character that is not punctuation
    ''' </summary>
    ''' <remarks></remarks>
    Private m_IsUpperCaseRequired As Boolean = True
    ''' <summary>
    ''' Scans the text before the caret in reverse and skips whitespace. The first other character
    ''' decides the case: '.', '!' or '?' keeps it True, and anything else sets it False. With "Good
    ''' work. |" the first such character is '.', which gives True; with "Good work|" it is 'k',
    ''' which gives False. An empty prefix also leaves it True.
    ''' </summary>
    Private Sub RefreshRequiredCase()
        Dim SelectionStart As Integer = txtComment.Editor.SelectionStart
        Dim result As Char() = Mid(txtComment.Text, 1, SelectionStart).Reverse().ToArray()
        m_IsUpperCaseRequired = True
        For Each c As Char In result
            If Not Char.IsWhiteSpace(c) Then
                'If there is a end of sentence char state true but if there any other characters state false

                If (c = "." OrElse c = "!") OrElse c = "?" Then
                    Exit For
                End If
                If Not (c = "." OrElse c = "!") AndAlso Not c = "?" Then
                    m_IsUpperCaseRequired = False
                    Exit For
                End If
            End If
        Next
        RefreshToolBar()
    End Sub
    ''' <summary>
    ''' Only the caption changes here; InsertText applies the actual lowercasing from the same flag.
    ''' </summary>
    Private Sub RefreshToolBar()
        'toggle through toolbar
        If m_IsUpperCaseRequired Then
            m_RibbonTab.Ribbon.ToolbarsManager.Tools("ReportComment_HimHer").SharedProps.Caption = "Him / Her"
            m_RibbonTab.Ribbon.ToolbarsManager.Tools("ReportComment_HisHer").SharedProps.Caption = "His / Her"
            m_RibbonTab.Ribbon.ToolbarsManager.Tools("ReportComment_HeShe").SharedProps.Caption = "He / She"
            m_RibbonTab.Ribbon.ToolbarsManager.Tools("ReportComment_HisHers").SharedProps.Caption = "His / Hers"
        Else
            m_RibbonTab.Ribbon.ToolbarsManager.Tools("ReportComment_HimHer").SharedProps.Caption = "him / her"
            m_RibbonTab.Ribbon.ToolbarsManager.Tools("ReportComment_HisHer").SharedProps.Caption = "his / her"
            m_RibbonTab.Ribbon.ToolbarsManager.Tools("ReportComment_HeShe").SharedProps.Caption = "he / she"
            m_RibbonTab.Ribbon.ToolbarsManager.Tools("ReportComment_HisHers").SharedProps.Caption = "his / hers"
        End If

    End Sub
    Private Sub txtComment_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        RefreshRequiredCase()
    End Sub
    Private Sub txtComment_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs)
        RefreshRequiredCase()
    End Sub
End Class
