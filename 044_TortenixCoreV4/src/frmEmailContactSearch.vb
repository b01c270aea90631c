''' <summary>
''' Lets the user choose a contact category, search by name, and append the chosen contacts' email
''' addresses to the To, Cc and Bcc boxes. A search click maps the combo text through a dictionary
''' to a category and search-type pair, calls ContactSearch.EmailContactLookup, binds the result to
''' the grid, and switches the grid between a person layout and an organisation layout. The
''' To/Cc/Bcc buttons and a grid double-click all go through AddEmail, which appends the address and
''' sets the changed flag. OK reads that flag to choose between the Modified and Cancel events. The
''' host can then query the boxes through the txt...IsModified functions.
''' </summary>
Public Class frmEmailContactSearch

    ''' <summary>
    ''' Modified is raised only by OK after at least one address was appended. Cancel comes from the
    ''' Cancel button, or from OK when nothing was appended.
    ''' </summary>
    Public Event Modified(sender As Object, e As System.EventArgs)
    Public Event Cancel(sender As Object, e As System.EventArgs)

    Public m_FunctionKey As String
    Public UserAccessRight As Integer

#Region " Declarations "
    ''' <summary>
    ''' Set by btnSearch_Click. Search types 1 and 3 select the person grid layout, and 2 and 4 the
    ''' organisation layout.
    ''' </summary>
    Dim m_ContactCategory As Integer
    Dim m_SearchType As Integer
    Dim m_SearchText As String
    ''' <summary>
    ''' Holds "to", "cc" or "bcc", set by the buttons or by setSource. A double-click on the grid
    ''' uses it to pick the target box and falls back to txtTo for any other value.
    ''' </summary>
    Dim m_RecipientType As String
    ''' <summary>
    ''' Becomes True only inside AddEmail, and decides which event OK raises.
    ''' </summary>
    Dim m_EmailsChanged As Boolean = False

    ''' <summary>
    ''' A new dictionary is built on every read. Its keys must match the strings in
    ''' PopulateContactTypeCombo exactly, because the combo value is looked up here. The numbers
    ''' only select a case in btnSearch_Click.
    ''' </summary>
    Private ReadOnly Property DictionaryContactCategory() As Dictionary(Of String, Integer)
        Get
            Dim dic As New Dictionary(Of String, Integer)
            dic.Add("User", 1)
            dic.Add("Individual Debtor", 2)
            dic.Add("Organisation Debtor", 3)
            dic.Add("School", 4)
            dic.Add("Centre", 5)
            dic.Add("Teacher", 6)
            dic.Add("Parent/Guardian", 7)
            dic.Add("Pupil", 8)
            dic.Add("Individual Repairer", 9)
            dic.Add("Organisation Repairer", 10)
            dic.Add("All Individuals", 11)
            dic.Add("All Organisations", 12)

            Return dic
        End Get
    End Property

    ''' <summary>
    ''' Sets both the button and its box. btnSearch_Click later copies the box's Enabled state onto
    ''' the button, so a box disabled here keeps its button off after every search.
    ''' </summary>
    WriteOnly Property EnableToEmail() As Boolean
        Set(ByVal Value As Boolean)
            Me.btnTo.Enabled = Value
            Me.txtTo.Enabled = Value
        End Set
    End Property

    WriteOnly Property EnableCCEmail() As Boolean
        Set(ByVal Value As Boolean)
            Me.btnCc.Enabled = Value
            Me.txtCc.Enabled = Value
        End Set
    End Property

    WriteOnly Property EnableBccEmail() As Boolean
        Set(ByVal Value As Boolean)
            Me.btnBcc.Enabled = Value
            Me.txtBcc.Enabled = Value
        End Set
    End Property
#End Region

#Region " SetFunctionKey "
    ''' <summary>
    ''' The constructor assigns the same key directly rather than calling this method.
    ''' </summary>
    Protected Friend Overridable Sub SetFunctionKey()
        Me.m_FunctionKey = "EmailContactSearch"
    End Sub
#End Region

#Region " frmEmailContactSearch events "

    Private Sub frmBase_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.UltraFormManager1.Dispose()
    End Sub
#End Region

    ''' <summary>
    ''' InitializeComponent must run first because the grid columns and buttons are used below. All
    ''' four columns start hidden, so the grid shows nothing until the first search picks a layout.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.m_FunctionKey = "EmailContactSearch"
        EnableToEmail = True
        EnableCCEmail = True
        EnableBccEmail = True
        Me.dgContactSearch.DisplayLayout.Bands(0).Columns("ContactName").Hidden = True
        Me.dgContactSearch.DisplayLayout.Bands(0).Columns("FirstName").Hidden = True
        Me.dgContactSearch.DisplayLayout.Bands(0).Columns("LastName").Hidden = True
        Me.dgContactSearch.DisplayLayout.Bands(0).Columns("Email").Hidden = True
        ' ContactName gets half the grid width. For example, a 600-wide grid gives 300. CInt
        ' rounds halves to even, so 601 / 2 = 300.5 gives 300.
        Me.dgContactSearch.DisplayLayout.Bands(0).Columns("ContactName").Width = CInt(Me.dgContactSearch.Width / 2)

        Me.Icon = StyleManager.Icon()
        Me.PopulateContactTypeCombo()
        ' With the flag False, OK raises Cancel until an address has actually been appended.
        m_EmailsChanged = False
    End Sub

    ''' <summary>
    ''' The list order becomes the combo order. Each string must also be a key in
    ''' DictionaryContactCategory, or a search with that choice stops early.
    ''' </summary>
    Private Sub PopulateContactTypeCombo()
        Dim ContactTypes As New List(Of String)
        ContactTypes.Add("User")
        ContactTypes.Add("Individual Debtor")
        ContactTypes.Add("Organisation Debtor")
        ContactTypes.Add("School")
        ContactTypes.Add("Centre")
        ContactTypes.Add("Teacher")
        ContactTypes.Add("Parent/Guardian")
        ContactTypes.Add("Pupil")
        ContactTypes.Add("Individual Repairer")
        ContactTypes.Add("Organisation Repairer")
        ContactTypes.Add("All Individuals")
        ContactTypes.Add("All Organisations")
        ComboLookupBase.LookupGeneric(CType(Me.cbxContactType, Infragistics.Win.UltraWinGrid.UltraDropDownBase), ContactTypes)
    End Sub

    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        m_SearchText = Me.txtName.Text

        ' A contact type must be selected first; the combo text is used as a dictionary key, and a
        ' value that is not a key ends the search here.
        Dim ContactCategoryKey As Integer
        If Not DictionaryContactCategory.TryGetValue(Convert.ToString(Me.cbxContactType.Value), ContactCategoryKey) Then
            Exit Sub
        End If
        ' For example, "Organisation Debtor" maps to key 3, giving category 2 and search type 2,
        ' so the organisation layout is used. Individual and organisation variants share a
        ' category value and differ only in search type, and the two "All" entries pass category 0
        ' with types 3 and 4.
        Select Case ContactCategoryKey
            Case 1 'User
                m_ContactCategory = 1
                m_SearchType = 1
            Case 2 'Individual Debtor
                m_ContactCategory = 2
                m_SearchType = 1
            Case 3 'Organisation Debtor
                m_ContactCategory = 2
                m_SearchType = 2
            Case 4 'School
                m_ContactCategory = 8
                m_SearchType = 2
            Case 5 'Centre
                m_ContactCategory = 16
                m_SearchType = 2
            Case 6 'Teacher
                m_ContactCategory = 32
                m_SearchType = 1
            Case 7 'Parent/Guardian
                m_ContactCategory = 64
                m_SearchType = 1
            Case 8 'Pupil
                m_ContactCategory = 512
                m_SearchType = 1
            Case 9 'Individual Repairer
                m_ContactCategory = 16384
                m_SearchType = 1
            Case 10 'Organisation Repairer
                m_ContactCategory = 16384
                m_SearchType = 2
            Case 11 'All Individuals
                m_ContactCategory = 0
                m_SearchType = 3
            Case 12 'All Organisations
                m_ContactCategory = 0
                m_SearchType = 4
        End Select

        ' The client is disposed right after the lookup. The returned list becomes the binding
        ' source that feeds the grid, and its Count drives the button states below.
        Using client As New ContactSearch(Common.ConnectionKey)
            Me.bsContactSearch.DataSource = client.EmailContactLookup(m_ContactCategory, m_SearchType, m_SearchText)
        End Using

        ' The person layout shows first and last names with both sorted ascending. The
        ' organisation layout shows the single ContactName column instead. Email is visible in
        ' both.
        If (m_SearchType = 1) Or (m_SearchType = 3) Then
            Me.dgContactSearch.DisplayLayout.Bands(0).Columns("ContactName").Hidden = True
            Me.dgContactSearch.DisplayLayout.Bands(0).Columns("FirstName").Hidden = False
            Me.dgContactSearch.DisplayLayout.Bands(0).Columns("LastName").Hidden = False
            Me.dgContactSearch.DisplayLayout.Bands(0).Columns("Email").Hidden = False
            Me.dgContactSearch.DisplayLayout.Bands(0).Columns("ContactName").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.None
            Me.dgContactSearch.DisplayLayout.Bands(0).Columns("LastName").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending
            Me.dgContactSearch.DisplayLayout.Bands(0).Columns("FirstName").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending
        ElseIf (m_SearchType = 2) Or (m_SearchType = 4) Then
            Me.dgContactSearch.DisplayLayout.Bands(0).Columns("ContactName").Hidden = False
            Me.dgContactSearch.DisplayLayout.Bands(0).Columns("FirstName").Hidden = True
            Me.dgContactSearch.DisplayLayout.Bands(0).Columns("LastName").Hidden = True
            Me.dgContactSearch.DisplayLayout.Bands(0).Columns("Email").Hidden = False
            Me.dgContactSearch.DisplayLayout.Bands(0).Columns("LastName").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.None
            Me.dgContactSearch.DisplayLayout.Bands(0).Columns("FirstName").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.None
            Me.dgContactSearch.DisplayLayout.Bands(0).Columns("ContactName").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending
        End If

        ' Only the buttons follow the result count, and a button stays off while its address box
        ' is disabled; the address boxes keep whatever state the Enable properties gave them.
        If bsContactSearch.Count <> 0 Then
            Me.btnTo.Enabled = Me.txtTo.Enabled
            Me.btnCc.Enabled = Me.txtCc.Enabled
            Me.btnBcc.Enabled = Me.txtBcc.Enabled
        Else
            Me.btnTo.Enabled = False
            Me.btnCc.Enabled = False
            Me.btnBcc.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Does nothing without an active row. The row's ListObject is cast to dtoContactLookup, so the
    ''' grid must be bound to that type. Recording "to" makes later double-clicks go to the same
    ''' box.
    ''' </summary>
    Private Sub btnTo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTo.Click
        Dim EmailAddress As String
        If ((Me.dgContactSearch.ActiveRow IsNot Nothing)) Then
            Dim dto As DataObject.dtoContactLookup = DirectCast(Me.dgContactSearch.ActiveRow.ListObject, DataObject.dtoContactLookup)

            EmailAddress = dto.Email
            Me.AddEmail(EmailAddress, Me.txtTo)
            m_RecipientType = "to"
        End If

    End Sub

    ''' <summary>
    ''' Same as btnTo_Click, but targets txtCc and records "cc" for later double-clicks.
    ''' </summary>
    Private Sub btnCc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCc.Click
        Dim EmailAddress As String
        If ((Me.dgContactSearch.ActiveRow IsNot Nothing)) Then
            Dim dto As DataObject.dtoContactLookup = DirectCast(Me.dgContactSearch.ActiveRow.ListObject, DataObject.dtoContactLookup)

            EmailAddress = dto.Email
            Me.AddEmail(EmailAddress, Me.txtCc)
            m_RecipientType = "cc"
        End If

    End Sub

    ''' <summary>
    ''' Same as btnTo_Click, but targets txtBcc and records "bcc" for later double-clicks.
    ''' </summary>
    Private Sub btnBcc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBcc.Click
        Dim EmailAddress As String
        If ((Me.dgContactSearch.ActiveRow IsNot Nothing)) Then
            Dim dto As DataObject.dtoContactLookup = DirectCast(Me.dgContactSearch.ActiveRow.ListObject, DataObject.dtoContactLookup)

            EmailAddress = dto.Email
            Me.AddEmail(EmailAddress, Me.txtBcc)
            m_RecipientType = "bcc"
        End If

    End Sub

    ''' <summary>
    ''' The choice of event depends only on whether AddEmail ran, not on whether the box texts
    ''' differ from their starting values.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If m_EmailsChanged Then
            RaiseEvent Modified(Me, New System.EventArgs)
        Else
            RaiseEvent Cancel(Me, New System.EventArgs)
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RaiseEvent Cancel(Me, New System.EventArgs)
    End Sub

    ''' <summary>
    ''' The target box starts as txtTo, so an unset or unrecognised recipient type still adds to To.
    ''' The address comes from the active row's dto, just as in the button handlers.
    ''' </summary>
    Private Sub dgContactSearch_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgContactSearch.DoubleClickRow
        Dim ControlToUse As Infragistics.Win.UltraWinEditors.UltraTextEditor = Me.txtTo
        Select Case m_RecipientType
            Case "to"
                ControlToUse = Me.txtTo
            Case "cc"
                ControlToUse = Me.txtCc
            Case "bcc"
                ControlToUse = Me.txtBcc
        End Select
        Dim dto As DataObject.dtoContactLookup = DirectCast(Me.dgContactSearch.ActiveRow.ListObject, DataObject.dtoContactLookup)
        Dim EmailAddress As String = dto.Email
        Me.AddEmail(EmailAddress, ControlToUse)
    End Sub
    ''' <summary>
    ''' Joins addresses with a bare ";" and no space. An empty box takes the address alone, so "a@x"
    ''' followed by "b@y" gives "a@x;b@y". An address already present is appended again. Any call
    ''' also enables OK.
    ''' </summary>
    Private Sub AddEmail(ByVal Email As String, ByRef TextEditor As Infragistics.Win.UltraWinEditors.UltraTextEditor)
        If TextEditor.Text = "" Then
            TextEditor.Text = Email
        Else
            TextEditor.Text = TextEditor.Text & ";" & Email
        End If
        m_EmailsChanged = True
        Me.btnOK.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns True whenever the box holds non-whitespace text, whether it was typed, preset by the
    ''' host, or added here. Whitespace-only text counts as unmodified.
    ''' </summary>
    Public Function txtToIsModified() As Boolean
        If Me.txtTo.Text.Trim = "" Then
            Return False
        End If
        Return True
    End Function

    Public Function txtCcIsModified() As Boolean
        If Me.txtCc.Text.Trim = "" Then
            Return False
        End If
        Return True
    End Function

    Public Function txtBccIsModified() As Boolean
        If Me.txtBcc.Text.Trim = "" Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Lets the host choose the double-click target before any button is pressed. Only "to", "cc"
    ''' and "bcc" are recognised, and anything else sends double-clicks to txtTo.
    ''' </summary>
    Public Sub setSource(ByRef SourceString As String)
        m_RecipientType = SourceString
    End Sub

    ''' <summary>
    ''' Keeps fixed margins on resize. For example, an 800 by 600 form gives a 762 by 404 grid and
    ''' address boxes 679 wide.
    ''' </summary>
    Private Sub Form_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.dgContactSearch.Width = Me.Width - 38
        Me.dgContactSearch.Height = Me.Height - 196

        Me.txtTo.Width = Me.Width - 121
        Me.txtCc.Width = Me.Width - 121
        Me.txtBcc.Width = Me.Width - 121
    End Sub

End Class
