Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models

''' <summary>
''' A debtor's billing adjustments: amounts added to or taken off the next invoice of a billing
''' period, edited in the grid. An adjustment already taken onto an invoice (InvoiceTransID set) is
''' shown but can't be changed or deleted.
''' </summary>
Public Class TortenixDebtorBillingAdjustment

    Private m_ContainerToolBarManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Private m_FunctionKey As String
    Private m_Debtor As Guid
    Private m_Classification As Byte
    Private m_BillingPeriod As Guid?
    Private m_ListAdjustments As System.ComponentModel.BindingList(Of tblDebtorBillingAdjustment)

    Public Event BillingAdjustmentsChanged(ByVal sender As Object, ByVal e As EventArgs)

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Dock = DockStyle.Fill
    End Sub

    Public Sub BuildRibbon(ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)
        CoreFunctions.MergeRibbon("BillingAdjustment_", RibbonTab, tbManager, 0)
        m_ContainerToolBarManager = RibbonTab.Ribbon.ToolbarsManager
        m_ContainerToolBarManager.Tools("BillingAdjustment_Delete").SharedProps.Enabled = False
    End Sub

    ''' <summary>
    ''' BillingPeriod, when given, shows only that period's adjustments and is the period of new
    ''' ones. The card hands its ShowPopupMenu as its other panels take it; the grid has no popup menu
    ''' of its own.
    ''' </summary>
    Public Sub Display(ByVal FunctionKey As String, ByVal Debtor As Guid, ByVal Classification As Byte, ByVal BillingPeriod As Guid?, ByVal ShowPopupMenu As Action(Of String))
        m_FunctionKey = FunctionKey
        m_Debtor = Debtor
        m_Classification = Classification
        m_BillingPeriod = BillingPeriod
        Using objBiz As New DebtorBillingAdjustment(Common.ConnectionKey)
            m_ListAdjustments = objBiz.GetDebtorBillingAdjustment(Debtor)
        End Using
        ComboLookup.LookupBillingPeriod(ddBillingPeriod)
        ComboLookup.LookupFunding(ddFunding)
        ComboLookup.LookupLedgerCode(ddLedgerCode)
        ComboLookup.LookupDepartment(ddDepartment)
        RefreshGrid()
    End Sub

    Private Sub RefreshGrid()
        If m_ListAdjustments Is Nothing Then Return
        Dim rows = m_ListAdjustments.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted)
        If m_BillingPeriod.HasValue Then rows = rows.Where(Function(O) O.BillingPeriod = m_BillingPeriod.Value)
        bsAdjustments.DataSource = rows.OrderBy(Function(O) O.AdjDate).ToList
        dgAdjustments.DataSource = bsAdjustments
        EnableDelete()
    End Sub

    Private Sub EnableDelete()
        If m_ContainerToolBarManager Is Nothing Then Return
        Dim active As tblDebtorBillingAdjustment = If(dgAdjustments.ActiveRow Is Nothing, Nothing, TryCast(dgAdjustments.ActiveRow.ListObject, tblDebtorBillingAdjustment))
        m_ContainerToolBarManager.Tools("BillingAdjustment_Delete").SharedProps.Enabled = (active IsNot Nothing AndAlso Not active.InvoiceTransID.HasValue)
    End Sub

    Private Sub dgAdjustments_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dgAdjustments.InitializeLayout
        For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            Select Case col.Key
                Case "AdjDate"
                    col.Header.Caption = "Date"
                Case "AdjustmentDsc"
                    col.Header.Caption = "Description"
                Case "AdjustmentAmt"
                    col.Header.Caption = "Amount"
                Case "BillingPeriod"
                    col.Header.Caption = "Billing Period"
                    col.ValueList = ddBillingPeriod
                Case "Quantity"
                    col.Header.Caption = "Quantity"
                Case "Funding"
                    col.Header.Caption = "Charge Category"
                    col.ValueList = ddFunding
                Case "LedgerCodeID"
                    col.Header.Caption = "Ledger Code"
                    col.ValueList = ddLedgerCode
                Case "Department"
                    col.Header.Caption = "Department"
                    col.ValueList = ddDepartment
                Case Else
                    col.Hidden = True
            End Select
        Next
    End Sub

    Private Sub dgAdjustments_InitializeRow(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles dgAdjustments.InitializeRow
        Dim adj = TryCast(e.Row.ListObject, tblDebtorBillingAdjustment)
        If adj IsNot Nothing AndAlso adj.InvoiceTransID.HasValue Then
            e.Row.Activation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        End If
    End Sub

    Public Function RibbonToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        Select Case e.Tool.Key
            Case "BillingAdjustment_New"
                If m_ListAdjustments Is Nothing Then Return True
                Dim adj As New tblDebtorBillingAdjustment
                adj.Debtor = m_Debtor
                adj.AdjDate = Today
                If m_BillingPeriod.HasValue Then adj.BillingPeriod = m_BillingPeriod.Value
                m_ListAdjustments.Add(adj)
                RefreshGrid()
                Modified()

            Case "BillingAdjustment_Delete"
                If dgAdjustments.ActiveRow Is Nothing Then Return True
                Dim adj As tblDebtorBillingAdjustment = dgAdjustments.ActiveRow.ListObject
                If adj.InvoiceTransID.HasValue Then
                    CoreFunctions.ShowMessage("This adjustment has been invoiced and can not be deleted", "Billing Adjustment")
                    Return True
                End If
                If adj.ChangeTracker.State = ObjectState.Added Then
                    m_ListAdjustments.Remove(adj)
                Else
                    adj.MarkAsDeleted()
                End If
                RefreshGrid()
                Modified()

            Case Else
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Each adjustment needs a description, a billing period and an amount other than nought.
    ''' </summary>
    Public Function IsValid() As Boolean
        dgAdjustments.UpdateData()
        If m_ListAdjustments Is Nothing Then Return True
        For Each adj In m_ListAdjustments.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted)
            If String.IsNullOrWhiteSpace(adj.AdjustmentDsc) OrElse adj.BillingPeriod = Guid.Empty OrElse adj.AdjustmentAmt = 0 Then
                CoreFunctions.ShowErrorMessage("Please enter a description, a billing period and an amount for each billing adjustment", "Billing Adjustment")
                Return False
            End If
        Next
        Return True
    End Function

    Public Function UpdateOk() As Boolean
        If Not IsValid() Then Return False
        If m_ListAdjustments Is Nothing Then Return True
        Dim CTX As New DataObject.UpdateContext(Common.CurrenttblUser.UserID, m_FunctionKey)
        Using MO As New DebtorBillingAdjustment(Common.ConnectionKey)
            MO.UpdateDebtorBillingAdjustments(CTX, m_ListAdjustments.ToList)
        End Using
        For Each adj In m_ListAdjustments.Where(Function(O) O.ChangeTracker.State = ObjectState.Deleted).ToList
            m_ListAdjustments.Remove(adj)
        Next
        RefreshGrid()
        Return True
    End Function

    Private Sub Modified()
        RaiseEvent BillingAdjustmentsChanged(Me, New EventArgs)
    End Sub

    Private Sub dgAdjustments_AfterCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles dgAdjustments.AfterCellUpdate
        Modified()
    End Sub

    Private Sub dgAdjustments_AfterRowActivate(sender As Object, e As EventArgs) Handles dgAdjustments.AfterRowActivate
        EnableDelete()
    End Sub

End Class
