Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.CoreV4
Imports Tortenix.DataObject

''' <summary>
''' Finds a pupil, a pupil payer or a contact by last name or post code. A double-click on a result
''' raises SearchCompleted (pupils and payers: the argument of the other kind is Nothing) or
''' ContactSearchCompleted, and closes the form.
''' </summary>
Public Class frmSearch
    Inherits frmBase

    Public Enum SearchType As Byte
        Pupil = 0
        PupilPayer = 1
        PupilAndPupilPayer = 2
        ''' <summary>As a payer type: individual payers only.</summary>
        Debtor = 3
        ''' <summary>As a payer type: organisation payers only.</summary>
        Organisation = 4
        Contact = 5
    End Enum

    Public Event SearchCompleted(PupilLKItem As dtoPupilLookup, PupilPayerLKItem As dtoDebtorLookup)
    Public Event ContactSearchCompleted(ContactLKItem As dtoContactLookup)

    Private m_SearchType As SearchType
    Private m_PayerType As Byte
    Private m_IncludeArchive As Boolean

    Private WithEvents txtSearch As New Infragistics.Win.UltraWinEditors.UltraTextEditor()
    Private WithEvents btnSearch As New Infragistics.Win.Misc.UltraButton()
    Private WithEvents rdoName As New RadioButton()
    Private WithEvents rdoPostCode As New RadioButton()
    Private WithEvents rdoPupils As New RadioButton()
    Private WithEvents rdoPayers As New RadioButton()
    Private WithEvents dgSearchResult As New UltraGrid()

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Search"
    End Sub

    Public Sub New()
        Me.Text = "Search"
        Me.Size = New Size(640, 420)
        Me.StartPosition = FormStartPosition.CenterParent

        Dim top As New Panel() With {.Dock = DockStyle.Top, .Height = 58}
        txtSearch.SetBounds(8, 8, 300, 22)
        btnSearch.SetBounds(316, 7, 80, 24)
        btnSearch.Text = "Search"
        rdoName.SetBounds(8, 34, 90, 20)
        rdoName.Text = "Last Name"
        rdoName.Checked = True
        rdoPostCode.SetBounds(100, 34, 90, 20)
        rdoPostCode.Text = "Post Code"
        rdoPupils.SetBounds(220, 34, 80, 20)
        rdoPupils.Text = "Pupils"
        rdoPupils.Checked = True
        rdoPayers.SetBounds(300, 34, 80, 20)
        rdoPayers.Text = "Payers"
        top.Controls.AddRange(New Control() {txtSearch, btnSearch, rdoName, rdoPostCode})
        Dim kind As New Panel() With {.Bounds = New Rectangle(210, 30, 180, 26)}
        rdoPupils.Location = New Point(0, 4)
        rdoPayers.Location = New Point(80, 4)
        kind.Controls.AddRange(New Control() {rdoPupils, rdoPayers})
        top.Controls.Add(kind)
        dgSearchResult.Dock = DockStyle.Fill
        Me.Controls.Add(dgSearchResult)
        Me.Controls.Add(top)
    End Sub

    ''' <summary>
    ''' Shows the form modally. PayerType narrows payer searches: Debtor (3) individual payers,
    ''' Organisation (4) organisation payers, any other value all payers.
    ''' </summary>
    Public Overloads Sub Display(SearchFor As SearchType, PayerType As Byte, IncludeArchive As Boolean)
        m_SearchType = SearchFor
        m_PayerType = PayerType
        m_IncludeArchive = IncludeArchive Or Common.IncludeArchive
        rdoPupils.Parent.Visible = (SearchFor = SearchType.PupilAndPupilPayer)
        Select Case SearchFor
            Case SearchType.Pupil : Me.Text = "Pupil Search"
            Case SearchType.PupilAndPupilPayer : Me.Text = "Pupil and Payer Search"
            Case SearchType.Contact : Me.Text = "Contact Search"
            Case Else : Me.Text = "Payer Search"
        End Select
        Me.txtSearch.Select()
        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the search from a record card (a school, a payer, a pupil); the card's completion
    ''' handler links what is found to that record. A payer search opened with a pupil starts on
    ''' the pupil's last name, the name its payers mostly share.
    ''' </summary>
    Public Overloads Sub Display(Of T As Class)(SearchFor As SearchType, OpenWith As T, IncludeArchive As Boolean)
        Dim pupil = TryCast(OpenWith, Tortenix.DataObject.dtoPupilLookup)
        If pupil IsNot Nothing Then
            Me.txtSearch.Text = pupil.LastName
            DoSearch()
        End If
        Display(SearchFor, CByte(0), IncludeArchive)
    End Sub

    Private ReadOnly Property CompareColumn As String
        Get
            Return If(rdoPostCode.Checked, "PostCode", "LastName")
        End Get
    End Property

    Private ReadOnly Property SearchingPupils As Boolean
        Get
            Return m_SearchType = SearchType.Pupil OrElse (m_SearchType = SearchType.PupilAndPupilPayer AndAlso rdoPupils.Checked)
        End Get
    End Property

    ''' <summary>Runs the search for the typed text; empty text clears the results.</summary>
    Public Sub DoSearch()
        If Me.txtSearch.Text = "" Then
            Me.dgSearchResult.DataSource = Nothing
            Exit Sub
        End If
        If m_SearchType = SearchType.Contact Then
            Using da As New Contact(Common.ConnectionKey)
                Me.dgSearchResult.DataSource = da.ContactLookup(m_IncludeArchive, CompareColumn, txtSearch.Text)
            End Using
        ElseIf SearchingPupils Then
            Using da As New Pupil(Common.ConnectionKey)
                Me.dgSearchResult.DataSource = da.PupilLookup(m_IncludeArchive, CompareColumn, txtSearch.Text)
            End Using
        Else
            Using da As New Debtor(Common.ConnectionKey)
                Select Case m_PayerType
                    Case SearchType.Debtor
                        Me.dgSearchResult.DataSource = da.DebtorIndividualLookup(m_IncludeArchive, CompareColumn, txtSearch.Text)
                    Case SearchType.Organisation
                        Me.dgSearchResult.DataSource = da.DebtorOrganisationLookup(m_IncludeArchive, CompareColumn, txtSearch.Text)
                    Case Else
                        Dim payers = da.DebtorIndividualLookup(m_IncludeArchive, CompareColumn, txtSearch.Text)
                        payers.AddRange(da.DebtorOrganisationLookup(m_IncludeArchive, CompareColumn, txtSearch.Text))
                        Me.dgSearchResult.DataSource = payers
                End Select
            End Using
        End If
        If Me.dgSearchResult.DisplayLayout.Bands.Count > 0 AndAlso Me.dgSearchResult.DisplayLayout.Bands(0).Columns.Exists("ID") Then
            Me.dgSearchResult.DisplayLayout.Bands(0).Columns("ID").Hidden = True
        End If
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        DoSearch()
    End Sub

    Private Sub txtSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearch.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            DoSearch()
        End If
    End Sub

    Private Sub rdoKind_CheckedChanged(sender As Object, e As EventArgs) Handles rdoPupils.CheckedChanged
        Me.dgSearchResult.DataSource = Nothing
    End Sub

    ''' <summary>Hands the chosen row to the caller, then closes.</summary>
    Private Sub dgSearchResult_DoubleClickRow(sender As Object, e As DoubleClickRowEventArgs) Handles dgSearchResult.DoubleClickRow
        Dim item = e.Row.ListObject
        If TypeOf item Is dtoContactLookup Then
            RaiseEvent ContactSearchCompleted(CType(item, dtoContactLookup))
        ElseIf TypeOf item Is dtoPupilLookup Then
            RaiseEvent SearchCompleted(CType(item, dtoPupilLookup), Nothing)
        ElseIf TypeOf item Is dtoDebtorLookup Then
            RaiseEvent SearchCompleted(Nothing, CType(item, dtoDebtorLookup))
        End If
        Me.Close()
    End Sub

End Class
