Imports Infragistics.Win.UltraWinToolbars

''' <summary>
''' Rich text box of the record cards' notes: its text is kept as RTF (RTFText) and as plain text
''' (PlainText). BuildRibbon puts its Bold, Italic and Underline buttons in a group of the host's
''' ribbon tab; the host hands the ribbon's clicks to RibbonToolClick, which applies the ones that are
''' the editor's own and says whether it did.
''' </summary>
Public Class TortenixRichTextEditor
    Inherits RichTextBox

    Private m_Suffix As String = ""
    Private m_dShowPopupMenu As [Delegate]

    ''' <summary>Raised when the selection moves onto or off an embedded object (a picture).</summary>
    Public Event SelectedObjectChanged As EventHandler
    Public Event ValueChanged As EventHandler

    Public Property SpellCheckingMode As Infragistics.Win.UltraWinSpellChecker.SpellCheckingMode
    Public Property SpellChecker As Object
    Public Property AutoFitPastedImages As Boolean
    Public Property DegradePastedImages As Boolean
    ''' <summary>The forms that share this editor's support ticket session.</summary>
    Public Property ParentForms As List(Of Form)

    Public Property RTFText As String
        Get
            Return Rtf
        End Get
        Set(value As String)
            If String.IsNullOrEmpty(value) Then
                Clear()
            ElseIf value.TrimStart().StartsWith("{\rtf", StringComparison.Ordinal) Then
                Rtf = value
            Else
                Text = value
            End If
        End Set
    End Property

    Public Property PlainText As String
        Get
            Return Text
        End Get
        Set(value As String)
            Text = If(value, "")
        End Set
    End Property

    Private m_WasObject As Boolean
    Protected Overrides Sub OnSelectionChanged(e As EventArgs)
        MyBase.OnSelectionChanged(e)
        Dim isObject = (SelectionType And RichTextBoxSelectionTypes.Object) = RichTextBoxSelectionTypes.Object
        If isObject <> m_WasObject Then
            m_WasObject = isObject
            RaiseEvent SelectedObjectChanged(Me, EventArgs.Empty)
        End If
    End Sub

    Protected Overrides Sub OnTextChanged(e As EventArgs)
        MyBase.OnTextChanged(e)
        RaiseEvent ValueChanged(Me, e)
    End Sub

    Protected Overrides Sub OnMouseUp(mevent As MouseEventArgs)
        MyBase.OnMouseUp(mevent)
        If mevent.Button = MouseButtons.Right AndAlso m_dShowPopupMenu IsNot Nothing Then
            m_dShowPopupMenu.DynamicInvoke(New Object() {m_Suffix & "mnuPopup"})
        End If
    End Sub

    Public Sub BuildRibbon(ByVal Suffix As String, ByVal FormatRibbonTab As RibbonTab, ByVal dShowPopupMenu As [Delegate])
        BuildRibbon(Suffix, FormatRibbonTab, Nothing, dShowPopupMenu)
    End Sub

    ''' <summary>
    ''' Adds the group Suffix &amp; "Format" with the tools Suffix &amp; "Bold", "Italic" and
    ''' "Underline" to the tab (the data tab takes nothing: the editor has no data fields).
    ''' </summary>
    Public Sub BuildRibbon(ByVal Suffix As String, ByVal FormatRibbonTab As RibbonTab, ByVal DataRibbonTab As RibbonTab, ByVal dShowPopupMenu As [Delegate])
        m_Suffix = Suffix
        m_dShowPopupMenu = dShowPopupMenu
        If FormatRibbonTab Is Nothing OrElse FormatRibbonTab.Ribbon Is Nothing Then Exit Sub
        Dim manager = FormatRibbonTab.Ribbon.ToolbarsManager
        Dim groupKey = Suffix & "Format"
        If FormatRibbonTab.Groups.Exists(groupKey) Then Exit Sub
        Dim group = FormatRibbonTab.Groups.Add(groupKey, "Format")
        For Each toolName As String In New String() {"Bold", "Italic", "Underline"}
            Dim key = Suffix & toolName
            If manager IsNot Nothing AndAlso Not manager.Tools.Exists(key) Then
                Dim tool As New ButtonTool(key)
                tool.SharedProps.Caption = toolName
                manager.Tools.Add(tool)
            End If
            If manager IsNot Nothing Then group.Tools.AddTool(key)
        Next
    End Sub

    ''' <summary>Applies a click on one of the editor's ribbon tools; False when the tool is not the editor's.</summary>
    Public Function RibbonToolClick(ByVal e As ToolClickEventArgs) As Boolean
        If e Is Nothing OrElse e.Tool Is Nothing OrElse Not e.Tool.Key.StartsWith(m_Suffix, StringComparison.Ordinal) Then Return False
        Dim style As FontStyle
        Select Case e.Tool.Key.Substring(m_Suffix.Length)
            Case "Bold" : style = FontStyle.Bold
            Case "Italic" : style = FontStyle.Italic
            Case "Underline" : style = FontStyle.Underline
            Case Else : Return False
        End Select
        Dim current = If(SelectionFont, Font)
        SelectionFont = New Font(current, current.Style Xor style)
        Return True
    End Function

End Class

''' <summary>A read-only rich text box that shows RTF or plain text given as DisplayText.</summary>
Public Class TortenixRichTextDisplay
    Inherits RichTextBox

    Public Sub New()
        [ReadOnly] = True
    End Sub

    Public Property DisplayText As String
        Get
            Return Rtf
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso value.TrimStart().StartsWith("{\rtf", StringComparison.Ordinal) Then
                Rtf = value
            Else
                Text = If(value, "")
            End If
        End Set
    End Property

    ''' <summary>Prints the text on the default printer, page after page.</summary>
    Public Sub Print()
        Dim remaining = Text
        Using doc As New Drawing.Printing.PrintDocument()
            AddHandler doc.PrintPage, Sub(sender, e)
                                          Dim chars As Integer, lines As Integer
                                          e.Graphics.MeasureString(remaining, Font, e.MarginBounds.Size, StringFormat.GenericTypographic, chars, lines)
                                          e.Graphics.DrawString(remaining.Substring(0, chars), Font, Brushes.Black, e.MarginBounds, StringFormat.GenericTypographic)
                                          remaining = remaining.Substring(chars)
                                          e.HasMorePages = remaining.Length > 0
                                      End Sub
            doc.Print()
        End Using
    End Sub

    ''' <summary>
    ''' Draws the text from charFrom (up to charTo) on the page of e, from the height top down to
    ''' the page's bottom margin, and gives the index of the first character that did not fit.
    ''' </summary>
    Public Function Print(charFrom As Integer, charTo As Integer, e As Drawing.Printing.PrintPageEventArgs, top As Integer) As Integer
        charTo = Math.Min(charTo, TextLength)
        If charFrom >= charTo Then Return charTo
        Dim area As New RectangleF(e.MarginBounds.Left, top, e.MarginBounds.Width, Math.Max(0, e.MarginBounds.Bottom - top))
        Dim part = Text.Substring(charFrom, charTo - charFrom)
        Dim chars As Integer, lines As Integer
        e.Graphics.MeasureString(part, Font, area.Size, StringFormat.GenericTypographic, chars, lines)
        e.Graphics.DrawString(part.Substring(0, chars), Font, Brushes.Black, area, StringFormat.GenericTypographic)
        Return charFrom + chars
    End Function

End Class
