Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models

''' <summary>
''' A school's Ofsted inspections (date, grade, notes), edited in the grid.
''' </summary>
Public Class TortenixOfstedInspection

    Private m_ContainerToolBarManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Private m_SchoolID As Guid
    Private m_ListOfstedInspection As List(Of tblOfstedInspection)

    Public Event OfstedInspectionChanged(ByVal sender As Object, ByVal e As EventArgs)

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Dock = DockStyle.Fill
    End Sub

    Public Sub BuildRibbon(ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)
        CoreFunctions.MergeRibbon("Ofsted_", RibbonTab, tbManager, 0)
        m_ContainerToolBarManager = RibbonTab.Ribbon.ToolbarsManager
        m_ContainerToolBarManager.Tools("Ofsted_RemoveOfstedInspection").SharedProps.Enabled = False
    End Sub

    Public Sub Display(ByVal SchoolID As Guid)
        m_SchoolID = SchoolID
        Using objBiz As New Governor1(Common.ConnectionKey)
            m_ListOfstedInspection = objBiz.GetOfstedInspections(SchoolID)
        End Using
        ComboLookup.LookupOfstedGrade(ddOfstedGrade)
        RefreshGrid()
    End Sub

    Private Sub RefreshGrid()
        If m_ListOfstedInspection Is Nothing Then Return
        bsOfstedInspections.DataSource = m_ListOfstedInspection.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted).OrderByDescending(Function(O) O.OfstedInspectionDate).ToList
        dgOfstedInspections.DataSource = bsOfstedInspections
        If m_ContainerToolBarManager IsNot Nothing Then
            m_ContainerToolBarManager.Tools("Ofsted_RemoveOfstedInspection").SharedProps.Enabled = (bsOfstedInspections.Count <> 0)
        End If
    End Sub

    Private Sub dgOfstedInspections_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dgOfstedInspections.InitializeLayout
        For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            Select Case col.Key
                Case "OfstedInspectionDate"
                    col.Header.Caption = "Inspection Date"
                Case "OfstedGrade"
                    col.Header.Caption = "Grade"
                    col.ValueList = ddOfstedGrade
                Case "Notes"
                    col.Header.Caption = "Notes"
                Case Else
                    col.Hidden = True
            End Select
        Next
    End Sub

    Public Function RibbonToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        Select Case e.Tool.Key
            Case "Ofsted_NewOfstedInspection"
                If m_ListOfstedInspection Is Nothing Then Return True
                Dim inspection As New tblOfstedInspection
                inspection.SchoolID = m_SchoolID
                inspection.OfstedInspectionDate = Today
                m_ListOfstedInspection.Add(inspection)
                RefreshGrid()
                Modified()

            Case "Ofsted_RemoveOfstedInspection"
                If dgOfstedInspections.ActiveRow Is Nothing Then Return True
                Dim inspection As tblOfstedInspection = dgOfstedInspections.ActiveRow.ListObject
                If inspection.ChangeTracker.State = ObjectState.Added Then
                    m_ListOfstedInspection.Remove(inspection)
                Else
                    inspection.MarkAsDeleted()
                End If
                RefreshGrid()
                Modified()

            Case Else
                Return False
        End Select
        Return True
    End Function

    Public Function UpdateOK() As Boolean
        dgOfstedInspections.UpdateData()
        If m_ListOfstedInspection Is Nothing Then Return True
        If m_ListOfstedInspection.Any(Function(O) O.ChangeTracker.State <> ObjectState.Deleted AndAlso O.OfstedGrade = Guid.Empty) Then
            CoreFunctions.ShowErrorMessage("Please enter a grade for each inspection", "Ofsted Inspections")
            Return False
        End If
        Dim CTX As New DataObject.UpdateContext(Common.CurrenttblUser.UserID, "OfstedInspection")
        Using MO As New Governor1(Common.ConnectionKey)
            MO.UpdateOfstedInspections(CTX, m_ListOfstedInspection)
        End Using
        m_ListOfstedInspection.RemoveAll(Function(O) O.ChangeTracker.State = ObjectState.Deleted)
        RefreshGrid()
        Return True
    End Function

    Private Sub Modified()
        RaiseEvent OfstedInspectionChanged(Me, New EventArgs)
    End Sub

    Private Sub dgOfstedInspections_AfterCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles dgOfstedInspections.AfterCellUpdate
        Modified()
    End Sub

    Private Sub dgOfstedInspections_AfterRowActivate(sender As Object, e As EventArgs) Handles dgOfstedInspections.AfterRowActivate
        If m_ContainerToolBarManager Is Nothing Then Return
        m_ContainerToolBarManager.Tools("Ofsted_RemoveOfstedInspection").SharedProps.Enabled = (dgOfstedInspections.ActiveRow IsNot Nothing)
    End Sub

End Class
