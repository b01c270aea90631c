' A modal search dialog that looks up contacts by a column chosen with radio buttons and returns
' the row the user double-clicks. Callers use Display, which stores whether the contact or the
' account layout is wanted and then blocks in ShowDialog. Enter, Tab or the search button run
' DoSearch. DoSearch queries the Contact data class, rebinds the grid and calls DefineGrid to hide
' and size columns. Double-clicking a row raises SearchCompleted with that row's item and closes
' the dialog.
Option Strict On

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports Infragistics.Win

Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.DataProxy

Public Class frmContactSearch
    Inherits frmBase


    ''' <summary>
    ''' Set by Display before the dialog opens. DefineGrid reads it after each non-empty search to
    ''' pick the contact or the account column layout.
    ''' </summary>
    Private m_Individual As Boolean

    ''' <summary>
    ''' Holds the item from the last double-clicked row and is set just before SearchCompleted is
    ''' raised.
    ''' </summary>
    Private m_ContactLKItem As dtoContactLookup

    ''' <summary>
    ''' Raised before the form closes, so handlers receive the item while the call to Display is
    ''' still blocked in ShowDialog.
    ''' </summary>
    Public Event SearchCompleted(ContactLKItem As dtoContactLookup)

    Private CurrentGrid As Integer

    Public Enum SearchCriteriaType As Integer
        Name = 0
        PostCode = 1
        TelNo = 2
        AccountNo = 3
    End Enum

    ''' <summary>
    ''' Checks the radio buttons in order. If none is checked, the result falls back to Name, so the
    ''' search runs against LastName.
    ''' </summary>
    Private ReadOnly Property m_SearchCriteriaType As SearchCriteriaType
        Get
            If rdoSurname.Checked Then Return SearchCriteriaType.Name
            If rdoPostcode.Checked Then Return SearchCriteriaType.PostCode
            If rdoTelNo.Checked Then Return SearchCriteriaType.TelNo
            If rdoAccountNo.Checked Then Return SearchCriteriaType.AccountNo
            Return SearchCriteriaType.Name
        End Get
    End Property

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Search"
    End Sub

    Private PayerFrm As New frmCRMContact(ContactCategoryEnum.Contact)
    Private Delegate Sub dPayerChangeComplete(ByVal tblDebtor As DataObject.Models.tblDebtor)


    Public Sub New()
        InitializeComponent()

        Me.Icon = Tortenix.CoreV4.StyleManager.Icon()
        Me.txtSearch.Focus()
        Me.txtSearch.Select()


    End Sub

    ''' <summary>
    ''' The flag must be set before ShowDialog because DefineGrid reads it only once results are
    ''' bound. ShowDialog returns when the form closes.
    ''' </summary>
    Public Overloads Sub Display(Individual As Boolean)
        m_Individual = Individual
        Me.txtSearch.Focus()
        Me.txtSearch.Select()
        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' Columns are addressed by key on band 0, so the grid must already be bound to results. Both
    ''' layouts hide ID. The contact layout shows title, first name and last name. The account
    ''' layout hides those three and shows ContactName instead.
    ''' </summary>
    Private Sub DefineGrid()
        If m_Individual Then
            lblTypeDsc.Text = "Select Contact"
            pbSearchType.Image = My.Resources.Resources.Pupil32

            optSearchCriteriaType.Items(0).DisplayText = "Surname"
            Me.dgSearchResult.DisplayLayout.Bands(0).Columns("ID").Hidden = True
            Me.dgSearchResult.DisplayLayout.Bands(0).Columns("ContactName").Hidden = True

            Me.dgSearchResult.DisplayLayout.Bands(0).Columns("Title").Width = 90
            Me.dgSearchResult.DisplayLayout.Bands(0).Columns("LastName").Width = 90
            Me.dgSearchResult.DisplayLayout.Bands(0).Columns("FirstName").Width = 90
            Me.dgSearchResult.DisplayLayout.Bands(0).Columns("AddressLine1").Width = 75
            Me.dgSearchResult.DisplayLayout.Bands(0).Columns("AddressLine2").Width = 90
            Me.dgSearchResult.DisplayLayout.Bands(0).Columns("Town").Width = 90
            Me.dgSearchResult.DisplayLayout.Bands(0).Columns("County").Width = 60
            Me.dgSearchResult.DisplayLayout.Bands(0).Columns("PostCode").Width = 90
            Me.dgSearchResult.DisplayLayout.Bands(0).Columns("LandLine1").Width = 140

        Else
            lblTypeDsc.Text = "Select Account"
            pbSearchType.Image = My.Resources.Resources.Pupil32
            optSearchCriteriaType.Items(0).DisplayText = "Name"
            Me.dgSearchResult.DisplayLayout.Bands(0).Columns("ID").Hidden = True
            Me.dgSearchResult.DisplayLayout.Bands(0).Columns("Title").Hidden = True
            Me.dgSearchResult.DisplayLayout.Bands(0).Columns("ContactName").Width = 90
            Me.dgSearchResult.DisplayLayout.Bands(0).Columns("LastName").Hidden = True
            Me.dgSearchResult.DisplayLayout.Bands(0).Columns("FirstName").Hidden = True
            Me.dgSearchResult.DisplayLayout.Bands(0).Columns("AddressLine1").Width = 75
            Me.dgSearchResult.DisplayLayout.Bands(0).Columns("AddressLine2").Width = 90
            Me.dgSearchResult.DisplayLayout.Bands(0).Columns("Town").Width = 90
            Me.dgSearchResult.DisplayLayout.Bands(0).Columns("County").Width = 60
            Me.dgSearchResult.DisplayLayout.Bands(0).Columns("PostCode").Width = 90
            Me.dgSearchResult.DisplayLayout.Bands(0).Columns("LandLine1").Width = 140

        End If
    End Sub
    Private Sub btnSearch_Click(sender As Object, e As System.EventArgs) Handles btnSearch.Click
        DoSearch()
    End Sub


    Private Sub DoSearch()
        ' Empty text clears the grid and returns before any query or DefineGrid call.
        If Me.txtSearch.Text = "" Then
            Me.dgSearchResult.DataSource = Nothing
            Exit Sub
        End If

        Dim ContactLookUpList As New List(Of dtoContactLookup)
        ' Bound to the empty list first, so that the grid has its band before the first search.
        Me.dgSearchResult.DataSource = ContactLookUpList
        Me.dgSearchResult.DisplayLayout.Bands(0).Header.Caption = "Contact Search Results"
        ' The Using block disposes the data access object once the lookup returns.
        Using da As New Contact(Common.ConnectionKey)
            Select Case m_SearchCriteriaType
                Case SearchCriteriaType.Name
                    ' Each criterion maps to one column name passed with the typed text. For
                    ' example, PostCode searches the PostCode column for what was typed.
                    ContactLookUpList = da.ContactLookup(False, "LastName", txtSearch.Text)
                Case SearchCriteriaType.PostCode
                    ContactLookUpList = da.ContactLookup(False, "PostCode", txtSearch.Text)
                Case SearchCriteriaType.TelNo
                    ContactLookUpList = da.ContactLookup(False, "LandLine1", txtSearch.Text)
            End Select
        End Using

        Me.dgSearchResult.DataSource = ContactLookUpList
        ' The layout is applied only after the real results are bound.
        Call DefineGrid()

    End Sub

    Private Sub txtSearch_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtSearch.KeyDown
        ' Tab starts a search just like Enter. Marking the key handled stops the text box's own
        ' handling of it.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Then
            e.Handled = True
            Call DoSearch()
        End If
    End Sub

    Private Sub dgSearchResult_DoubleClick(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgSearchResult.DoubleClickRow

        ' The grid is bound to a list of dtoContactLookup, so the row's ListObject casts to that
        ' type.
        m_ContactLKItem = CType(e.Row.ListObject, dtoContactLookup)
        RaiseEvent SearchCompleted(m_ContactLKItem)

        ' Closing ends ShowDialog, which returns control to the caller of Display after the event
        ' handlers have run.
        Me.Close()
    End Sub

    Private Sub btnNew_Click(sender As System.Object, e As System.EventArgs) Handles btnNew.Click

    End Sub

    Private Sub btnAmend_Click(sender As System.Object, e As System.EventArgs) Handles btnAmend.Click

    End Sub


    Private Sub optSearchType_ValueChanged(sender As System.Object, e As System.EventArgs)

        Me.txtSearch.Focus()
        ' With an empty box, changing the option only refocuses the text box. Otherwise the search
        ' re-runs with the new criterion.
        If Not (Me.txtSearch.Text = "") Then
            Call DoSearch()
        End If

    End Sub

End Class
