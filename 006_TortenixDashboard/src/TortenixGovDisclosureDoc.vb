Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models

''' <summary>
''' A governor's disclosure documents (type and the dates requested, received, cleared, chased and
''' expiring), edited in the grid.
''' </summary>
Public Class TortenixGovDisclosureDoc

    Private m_ContainerToolBarManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Private m_Governor As Guid
    Private m_ListGovDisclosureDoc As List(Of tblGovDisclosureDoc)

    Public Event DisclosureDocChanged(ByVal sender As Object, ByVal e As EventArgs)

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Dock = DockStyle.Fill
    End Sub

    Public Sub BuildRibbon(ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)
        CoreFunctions.MergeRibbon("DisclosureDoc_", RibbonTab, tbManager, 0)
        m_ContainerToolBarManager = RibbonTab.Ribbon.ToolbarsManager
        m_ContainerToolBarManager.Tools("DisclosureDoc_RemoveDisclosureDoc").SharedProps.Enabled = False
    End Sub

    Public Sub Display(ByVal GovernorID As Guid)
        m_Governor = GovernorID
        Using objBiz As New Governor1(Common.ConnectionKey)
            m_ListGovDisclosureDoc = objBiz.GetGovDisclosureDocs(GovernorID)
        End Using
        ComboLookup.LookupGovDisclosureDocType(ddGovDisclosureDocType)
        RefreshGrid()
    End Sub

    Private Sub RefreshGrid()
        If m_ListGovDisclosureDoc Is Nothing Then Return
        bsGovDisclosureDocs.DataSource = m_ListGovDisclosureDoc.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted).ToList
        dgGovDisclosureDocs.DataSource = bsGovDisclosureDocs
        If m_ContainerToolBarManager IsNot Nothing Then
            m_ContainerToolBarManager.Tools("DisclosureDoc_RemoveDisclosureDoc").SharedProps.Enabled = (bsGovDisclosureDocs.Count <> 0)
        End If
    End Sub

    Private Sub dgGovDisclosureDocs_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dgGovDisclosureDocs.InitializeLayout
        For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            Select Case col.Key
                Case "GovDisclosureDocType"
                    col.Header.Caption = "Document"
                    col.ValueList = ddGovDisclosureDocType
                Case "DateRequested"
                    col.Header.Caption = "Requested"
                Case "DateReceived"
                    col.Header.Caption = "Received"
                Case "DateCleared"
                    col.Header.Caption = "Cleared"
                Case "DateChase"
                    col.Header.Caption = "Chase"
                Case "DateExpires"
                    col.Header.Caption = "Expires"
                Case Else
                    col.Hidden = True
            End Select
        Next
    End Sub

    Public Function RibbonToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        Select Case e.Tool.Key
            Case "DisclosureDoc_NewDisclosureDoc"
                If m_ListGovDisclosureDoc Is Nothing Then Return True
                Dim doc As New tblGovDisclosureDoc
                doc.Governor = m_Governor
                doc.DateRequested = Today
                m_ListGovDisclosureDoc.Add(doc)
                RefreshGrid()
                Modified()

            Case "DisclosureDoc_RemoveDisclosureDoc"
                If dgGovDisclosureDocs.ActiveRow Is Nothing Then Return True
                Dim doc As tblGovDisclosureDoc = dgGovDisclosureDocs.ActiveRow.ListObject
                If doc.ChangeTracker.State = ObjectState.Added Then
                    m_ListGovDisclosureDoc.Remove(doc)
                Else
                    doc.MarkAsDeleted()
                End If
                RefreshGrid()
                Modified()

            Case Else
                Return False
        End Select
        Return True
    End Function

    Public Function UpdateOk() As Boolean
        dgGovDisclosureDocs.UpdateData()
        If m_ListGovDisclosureDoc Is Nothing Then Return True
        If m_ListGovDisclosureDoc.Any(Function(O) O.ChangeTracker.State <> ObjectState.Deleted AndAlso O.GovDisclosureDocType = Guid.Empty) Then
            CoreFunctions.ShowErrorMessage("Please choose the document type of each disclosure document", "Disclosure Documents")
            Return False
        End If
        Dim CTX As New DataObject.UpdateContext(Common.CurrenttblUser.UserID, "GovDisclosureDoc")
        Using MO As New Governor1(Common.ConnectionKey)
            MO.UpdateGovDisclosureDocs(CTX, m_ListGovDisclosureDoc)
        End Using
        m_ListGovDisclosureDoc.RemoveAll(Function(O) O.ChangeTracker.State = ObjectState.Deleted)
        RefreshGrid()
        Return True
    End Function

    Private Sub Modified()
        RaiseEvent DisclosureDocChanged(Me, New EventArgs)
    End Sub

    Private Sub dgGovDisclosureDocs_AfterCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles dgGovDisclosureDocs.AfterCellUpdate
        Modified()
    End Sub

    Private Sub dgGovDisclosureDocs_AfterRowActivate(sender As Object, e As EventArgs) Handles dgGovDisclosureDocs.AfterRowActivate
        If m_ContainerToolBarManager Is Nothing Then Return
        m_ContainerToolBarManager.Tools("DisclosureDoc_RemoveDisclosureDoc").SharedProps.Enabled = (dgGovDisclosureDocs.ActiveRow IsNot Nothing)
    End Sub

End Class
