Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

''' <summary>
''' A payer's county court summonses: each is raised against the payer's unpaid invoices
''' (frmSummonsAdded picks them), with its reference, judgement and the date it was satisfied.
''' Summonses are raised and removed from the ribbon (tools "Summons_NewSummons" and
''' "Summons_RemoveSummons") and saved with the payer (UpdateOk).
''' </summary>
Partial Public Class TortenixSummons

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Dock = DockStyle.Fill
    End Sub

    Public Sub BuildRibbon(ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)
        ContainerToolbar = RibbonTab
        CoreFunctions.MergeRibbon("Summons_", RibbonTab, tbSummons, 0)
        RefreshTools()
    End Sub

    ''' <summary>
    ''' Reads the payer's summonses; dCallBack is called whenever they change.
    ''' </summary>
    Public Sub Display(ByVal FunctionKey As String, ByVal Debtor As Guid, ByVal dCallBack As Action)
        m_Debtor = Debtor
        m_dCallBack = dCallBack
        UpdateContext = New UpdateContext(Common.CurrenttblUser.UserID, FunctionKey)
        Summon = New Summon(Common.ConnectionKey)
        m_listSummons = Summon.GetSummonList(Debtor)
        m_listInvoice = New List(Of tblDLInvoice)
        RefreshGrid()
    End Sub

    Private Sub RefreshGrid()
        If m_listSummons Is Nothing Then Return
        tblSummonSource.DataSource = m_listSummons.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted).OrderBy(Function(O) O.CreateDate).ToList
        dgSummons.DataSource = tblSummonSource
        RefreshTools()
    End Sub

    Private Sub RefreshTools()
        If ContainerToolbar Is Nothing Then Return
        Dim Tools = ContainerToolbar.Ribbon.ToolbarsManager.Tools
        If Tools.Exists("Summons_NewSummons") Then Tools("Summons_NewSummons").SharedProps.Enabled = m_listSummons IsNot Nothing
        If Tools.Exists("Summons_RemoveSummons") Then Tools("Summons_RemoveSummons").SharedProps.Enabled = dgSummons.ActiveRow IsNot Nothing
    End Sub

    Public Function RibbonToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        Select Case e.Tool.Key
            Case "Summons_NewSummons"
                If m_listSummons Is Nothing Then Return True
                Dim frm As New frmSummonsAdded
                AddHandler frm.SummonRaised, AddressOf SummonRaised
                frm.Display(m_Debtor)
                frm.ShowDialog()

            Case "Summons_RemoveSummons"
                If dgSummons.ActiveRow Is Nothing Then Return True
                Dim tblSummon As tblSummon = dgSummons.ActiveRow.ListObject
                ' Its invoices are no longer under a summons.
                For Each tblDLInvoice In m_listInvoice.Where(Function(O) O.SummonsID.HasValue AndAlso O.SummonsID.Value = tblSummon.SummonsID)
                    tblDLInvoice.SummonsID = Nothing
                Next
                If tblSummon.ChangeTracker.State = ObjectState.Added Then
                    m_listSummons.Remove(tblSummon)
                Else
                    tblSummon.MarkAsDeleted()
                End If
                RefreshGrid()
                Modified()

            Case Else
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' A new summons for the invoices picked; the invoices are marked as under it.
    ''' </summary>
    Private Sub SummonRaised(ByVal listSummonsInvoiceID As List(Of Guid), ByVal JudgementDate As DateTime?, ByVal JudgementCost As Decimal, ByVal SatisfiedDate As DateTime?, ByVal Reference As String, ByVal Notes As String)
        Dim tblSummon As New tblSummon
        tblSummon.Debtor = m_Debtor
        tblSummon.Reference = Reference
        tblSummon.Notes = Notes
        tblSummon.JudgementDate = JudgementDate
        tblSummon.JudgementCost = JudgementCost
        tblSummon.SatisfiedDate = SatisfiedDate

        Using factory As New DLInvoice(Common.ConnectionKey)
            For Each tblDLInvoice In factory.GetDLInvoicesByDebtor(m_Debtor).Where(Function(O) listSummonsInvoiceID.Contains(O.TransID))
                tblDLInvoice.StartTracking()
                tblDLInvoice.SummonsID = tblSummon.SummonsID
                tblSummon.tblDLInvoices.Add(tblDLInvoice)
                m_listInvoice.Add(tblDLInvoice)
            Next
        End Using

        m_listSummons.Add(tblSummon)
        RefreshGrid()
        Modified()
    End Sub

    ''' <summary>
    ''' Saves the summonses that changed.
    ''' </summary>
    Public Function UpdateOk() As Boolean
        dgSummons.UpdateData()
        If m_listSummons Is Nothing Then Return True
        For Each tblSummon In m_listSummons
            Summon.UpdateSummon(UpdateContext, tblSummon)
        Next
        m_listSummons.RemoveAll(Function(O) O.ChangeTracker.State = ObjectState.Deleted)
        RefreshGrid()
        Return True
    End Function

    Private Sub Modified()
        If m_dCallBack IsNot Nothing Then m_dCallBack.DynamicInvoke()
    End Sub

    Private Sub dgSummons_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dgSummons.InitializeLayout
        For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            Select Case col.Key
                Case "CreateDate"
                    col.Header.Caption = "Raised"
                Case "Reference"
                    col.Header.Caption = "Reference"
                Case "JudgementDate"
                    col.Header.Caption = "Judgement"
                Case "JudgementCost"
                    col.Header.Caption = "Judgement Cost"
                    col.Format = "c"
                Case "SatisfiedDate"
                    col.Header.Caption = "Satisfied"
                Case "Notes"
                    col.Header.Caption = "Notes"
                Case Else
                    col.Hidden = True
            End Select
        Next
    End Sub

    Private Sub dgSummons_AfterCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles dgSummons.AfterCellUpdate
        Modified()
    End Sub

    Private Sub dgSummons_AfterRowActivate(sender As Object, e As EventArgs) Handles dgSummons.AfterRowActivate
        RefreshTools()
    End Sub

End Class
