Imports Tortenix.CoreV4

''' <summary>
''' The Find box of a record card: looks through the card's lookup list, from the row after the
''' current one and round to it again, for a row whose text holds what was typed, and opens that
''' row's record on the card. Find Next repeats the last search without showing the box.
''' </summary>
Public Class frmFind

    Private m_LookupView As Object
    Private m_RecordCard As frmRecordCardBase

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Keeps the card and its list. With FindNext set and a search already typed, the next match is
    ''' looked for at once; otherwise the box is shown for a new search.
    ''' </summary>
    Public Sub Display(ByVal LookupView As Object, ByVal RecordCard As frmRecordCardBase, ByVal FindNext As Boolean)
        m_LookupView = LookupView
        m_RecordCard = RecordCard

        If FindNext AndAlso txtFind.Text <> "" Then
            FindNextItem()
        Else
            If Not Me.Visible Then Me.Show(RecordCard)
            Me.Activate()
            txtFind.Focus()
            txtFind.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Returns True when a match was found and opened on the card.
    ''' </summary>
    Public Function FindNextItem() As Boolean
        If txtFind.Text = "" Then Return False

        If m_LookupView Is Nothing OrElse m_RecordCard Is Nothing OrElse m_RecordCard.LKbm Is Nothing OrElse m_RecordCard.LKbm.Count = 0 Then
            CoreFunctions.ShowInformation("There is no list of records to search.", "Find")
            Return False
        End If

        Dim count As Integer = m_RecordCard.LKbm.Count
        Dim start As Integer = m_RecordCard.LKbm.Position
        For n As Integer = 1 To count
            Dim position As Integer = (start + n) Mod count
            Dim row As Object = m_LookupView(position)
            If RowMatches(row) Then
                ' The card's own save check runs first; when it is refused the card stays where it is.
                If m_RecordCard.RequestUpdate() Then
                    m_RecordCard.LKbm.Position = position
                    m_RecordCard.PopulateForm(formDisplayType.frmRecordCard, CType(row.ID, Guid))
                    m_RecordCard.UpdateMenus()
                End If
                Return True
            End If
        Next

        CoreFunctions.ShowInformation("""" & txtFind.Text & """ was not found.", "Find")
        Return False
    End Function

    ''' <summary>
    ''' A row matches when one of its text properties holds the search text, ignoring case unless
    ''' Match case is ticked.
    ''' </summary>
    Private Function RowMatches(ByVal row As Object) As Boolean
        If row Is Nothing Then Return False
        Dim comparison As StringComparison = If(chkMatchCase.Checked, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
        For Each prop As Reflection.PropertyInfo In row.GetType.GetProperties()
            If prop.PropertyType Is GetType(String) AndAlso prop.CanRead AndAlso prop.GetIndexParameters.Length = 0 Then
                Dim value As String = TryCast(prop.GetValue(row, Nothing), String)
                If value IsNot Nothing AndAlso value.IndexOf(txtFind.Text, comparison) >= 0 Then Return True
            End If
        Next
        Return False
    End Function

    Private Sub btnFindNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindNext.Click
        FindNextItem()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Hide()
    End Sub

    ''' <summary>
    ''' The box is hidden rather than closed, so the card's Find Next can repeat the search.
    ''' </summary>
    Private Sub frmFind_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

End Class
