Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models

''' <summary>
''' A teacher's payments outside pay claims (tblTeacherPayment): what is due to be paid when,
''' against which ledger code, and whether it has been authorised and processed. Payments are
''' added and removed from the ribbon (tools "TeacherPayment_NewPayment" and "_RemovePayment")
''' and saved with the teacher (UpdateOk); processed payments can no longer be changed.
''' </summary>
Public Class TortenixTeacherPayment

    ''' <summary>Raised when a payment is added, removed or edited.</summary>
    Public Event TortenixTeacherPaymentChanged(ByVal sender As Object, ByVal e As EventArgs)

    Private m_ContainerToolBarManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Private m_FunctionKey As String
    Private m_TeacherID As Guid
    Private m_dShowPopupMenu As [Delegate]
    Private m_ListTeacherPayment As List(Of tblTeacherPayment)

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Dock = DockStyle.Fill
    End Sub

    Public Sub BuildRibbon(ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)
        CoreFunctions.MergeRibbon("TeacherPayment_", RibbonTab, tbManager, 0)
        m_ContainerToolBarManager = RibbonTab.Ribbon.ToolbarsManager
        m_ContainerToolBarManager.Tools("TeacherPayment_RemovePayment").SharedProps.Enabled = False
    End Sub

    ''' <summary>
    ''' Reads the teacher's payments.
    ''' </summary>
    Public Sub Display(ByVal FunctionKey As String, ByVal TeacherID As Guid, ByVal dShowPopupMenu As [Delegate])
        m_FunctionKey = FunctionKey
        m_TeacherID = TeacherID
        m_dShowPopupMenu = dShowPopupMenu
        Using objBiz As New Teacher(Common.ConnectionKey)
            m_ListTeacherPayment = objBiz.GetTeacherPayments(TeacherID)
        End Using
        ComboLookup.LookupLedgerCode(ddLedgerCode)
        RefreshGrid()
    End Sub

    Private Sub RefreshGrid()
        If m_ListTeacherPayment Is Nothing Then Return
        bsTeacherPayments.DataSource = m_ListTeacherPayment.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted).OrderBy(Function(O) O.PayDueDate).ToList
        dgTeacherPayments.DataSource = bsTeacherPayments
        RefreshTools()
    End Sub

    Private Sub RefreshTools()
        If m_ContainerToolBarManager Is Nothing Then Return
        Dim Payment As tblTeacherPayment = If(dgTeacherPayments.ActiveRow Is Nothing, Nothing, TryCast(dgTeacherPayments.ActiveRow.ListObject, tblTeacherPayment))
        m_ContainerToolBarManager.Tools("TeacherPayment_RemovePayment").SharedProps.Enabled = Payment IsNot Nothing AndAlso Not Payment.PayProcessed.HasValue
    End Sub

    Private Sub dgTeacherPayments_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dgTeacherPayments.InitializeLayout
        For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            Select Case col.Key
                Case "PayDueDate"
                    col.Header.Caption = "Due"
                Case "PayAmount"
                    col.Header.Caption = "Amount"
                    col.Format = "c"
                Case "LedgerCode"
                    col.Header.Caption = "Ledger Code"
                    col.ValueList = ddLedgerCode
                Case "Notes"
                    col.Header.Caption = "Notes"
                Case "PayAuthorizedDate"
                    col.Header.Caption = "Authorised"
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                Case "PayProcessed"
                    col.Header.Caption = "Processed"
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                Case Else
                    col.Hidden = True
            End Select
        Next
    End Sub

    ''' <summary>
    ''' A processed payment is paid and stays as it is.
    ''' </summary>
    Private Sub dgTeacherPayments_InitializeRow(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles dgTeacherPayments.InitializeRow
        Dim Payment = TryCast(e.Row.ListObject, tblTeacherPayment)
        If Payment IsNot Nothing AndAlso Payment.PayProcessed.HasValue Then e.Row.Activation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
    End Sub

    Public Function RibbonToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        Select Case e.Tool.Key
            Case "TeacherPayment_NewPayment"
                If m_ListTeacherPayment Is Nothing Then Return True
                Dim Payment As New tblTeacherPayment
                Payment.TeacherID = m_TeacherID
                Payment.PayDueDate = Today
                m_ListTeacherPayment.Add(Payment)
                RefreshGrid()
                Modified()

            Case "TeacherPayment_RemovePayment"
                If dgTeacherPayments.ActiveRow Is Nothing Then Return True
                Dim Payment As tblTeacherPayment = dgTeacherPayments.ActiveRow.ListObject
                If Payment.PayProcessed.HasValue Then Return True
                If Payment.ChangeTracker.State = ObjectState.Added Then
                    m_ListTeacherPayment.Remove(Payment)
                Else
                    Payment.MarkAsDeleted()
                End If
                RefreshGrid()
                Modified()

            Case Else
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Saves the payments. Each needs an amount and a ledger code; the message says which is
    ''' missing and nothing is saved.
    ''' </summary>
    Public Function UpdateOk() As Boolean
        dgTeacherPayments.UpdateData()
        If m_ListTeacherPayment Is Nothing Then Return True
        Dim Live = m_ListTeacherPayment.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted).ToList
        If Live.Any(Function(O) O.PayAmount = 0) Then
            CoreFunctions.ShowErrorMessage("Please enter an amount for each payment", "Teacher Payments")
            Return False
        End If
        If Live.Any(Function(O) O.LedgerCode = Guid.Empty) Then
            CoreFunctions.ShowErrorMessage("Please select a ledger code for each payment", "Teacher Payments")
            Return False
        End If
        Dim CTX As New DataObject.UpdateContext(Common.CurrenttblUser.UserID, m_FunctionKey)
        Using objBiz As New Teacher(Common.ConnectionKey)
            objBiz.UpdateTeacherPayments(CTX, m_ListTeacherPayment)
        End Using
        m_ListTeacherPayment.RemoveAll(Function(O) O.ChangeTracker.State = ObjectState.Deleted)
        RefreshGrid()
        Return True
    End Function

    Private Sub Modified()
        RaiseEvent TortenixTeacherPaymentChanged(Me, New EventArgs)
    End Sub

    Private Sub dgTeacherPayments_AfterCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles dgTeacherPayments.AfterCellUpdate
        Modified()
    End Sub

    Private Sub dgTeacherPayments_AfterRowActivate(sender As Object, e As EventArgs) Handles dgTeacherPayments.AfterRowActivate
        RefreshTools()
    End Sub

End Class
