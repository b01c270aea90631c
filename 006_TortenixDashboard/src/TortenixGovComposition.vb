Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models

''' <summary>
''' A school's governing body composition: how many governors of each type it should have, with
''' the number currently appointed and the vacancies worked out from the school's appointments.
''' </summary>
Public Class TortenixGovComposition

    Private m_ContainerToolBarManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Private m_SchoolID As Guid
    Private m_ListGovComp As List(Of tblGovComposition)
    Private m_ListGovPosComp As List(Of tblGovPosComposition)
    Private m_ListGovApp As List(Of tblGovAppointment)

    Public Event CompositionChanged(ByVal sender As Object, ByVal e As EventArgs)

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Dock = DockStyle.Fill
    End Sub

    Public Sub BuildRibbon(ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)
        CoreFunctions.MergeRibbon("Composition_", RibbonTab, tbManager, 0)
        m_ContainerToolBarManager = RibbonTab.Ribbon.ToolbarsManager
        m_ContainerToolBarManager.Tools("Composition_RemoveGovComp").SharedProps.Enabled = False
    End Sub

    ''' <summary>
    ''' AppointmentList is the school's appointments as the appointment tab holds them; when it is
    ''' Nothing they are fetched.
    ''' </summary>
    Public Sub Display(ByVal SchoolID As Guid, Optional ByVal AppointmentList As List(Of tblGovAppointment) = Nothing)
        m_SchoolID = SchoolID
        Using objBiz As New Governor1(Common.ConnectionKey)
            m_ListGovComp = objBiz.GetGovComps(SchoolID)
            m_ListGovPosComp = objBiz.GetGovPosComps(SchoolID)
            If AppointmentList Is Nothing Then AppointmentList = objBiz.GetSchoolApps(SchoolID)
        End Using
        m_ListGovApp = AppointmentList
        ComboLookup.LookupGovType(ddGovType)
        RefreshGrid()
    End Sub

    ''' <summary>
    ''' Current counts the appointments of the type with no end date or one not yet passed;
    ''' Vacancies is what is left of the number wanted, never below nought.
    ''' </summary>
    Private Sub CalculateCurrent()
        For Each comp In m_ListGovComp
            Dim govType = comp.GovType
            comp.Current = If(m_ListGovApp Is Nothing, 0, m_ListGovApp.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted AndAlso O.GovType = govType AndAlso (Not O.EndDate.HasValue OrElse O.EndDate.Value >= Today)).Count)
            comp.Vacancies = Math.Max(0, comp.NumberOfGovernors - comp.Current)
        Next
    End Sub

    Private Sub RefreshGrid()
        If m_ListGovComp Is Nothing Then Return
        CalculateCurrent()
        bsGovComps.DataSource = m_ListGovComp.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted).ToList
        dgGovComps.DataSource = bsGovComps
        If m_ContainerToolBarManager IsNot Nothing Then
            m_ContainerToolBarManager.Tools("Composition_RemoveGovComp").SharedProps.Enabled = (bsGovComps.Count <> 0)
        End If
    End Sub

    Private Sub dgGovComps_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dgGovComps.InitializeLayout
        For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            Select Case col.Key
                Case "GovType"
                    col.Header.Caption = "Type"
                    col.ValueList = ddGovType
                Case "Voting"
                    col.Header.Caption = "Voting"
                Case "NumberOfGovernors"
                    col.Header.Caption = "Number of Governors"
                Case "Current"
                    col.Header.Caption = "Current"
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                Case "Vacancies"
                    col.Header.Caption = "Vacancies"
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                Case Else
                    col.Hidden = True
            End Select
        Next
    End Sub

    Public Function RibbonToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        Select Case e.Tool.Key
            Case "Composition_NewGovComp"
                If m_ListGovComp Is Nothing Then Return True
                Dim comp As New tblGovComposition
                comp.SchoolID = m_SchoolID
                m_ListGovComp.Add(comp)
                RefreshGrid()
                Modified()

            Case "Composition_RemoveGovComp"
                If dgGovComps.ActiveRow Is Nothing Then Return True
                Dim comp As tblGovComposition = dgGovComps.ActiveRow.ListObject
                If comp.ChangeTracker.State = ObjectState.Added Then
                    m_ListGovComp.Remove(comp)
                Else
                    comp.MarkAsDeleted()
                End If
                RefreshGrid()
                Modified()

            Case Else
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Each governor type may stand in the composition once.
    ''' </summary>
    Public Function UpdateOK() As Boolean
        dgGovComps.UpdateData()
        If m_ListGovComp Is Nothing Then Return True
        Dim live = m_ListGovComp.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted).ToList
        If live.Any(Function(O) O.GovType = Guid.Empty) Then
            CoreFunctions.ShowErrorMessage("Please choose the governor type of each composition line", "Governor Composition")
            Return False
        End If
        If live.GroupBy(Function(O) O.GovType).Any(Function(G) G.Count > 1) Then
            CoreFunctions.ShowErrorMessage("Each governor type can only be entered once", "Governor Composition")
            Return False
        End If
        Dim CTX As New DataObject.UpdateContext(Common.CurrenttblUser.UserID, "GovComposition")
        Using MO As New Governor1(Common.ConnectionKey)
            MO.UpdateGovComps(CTX, m_ListGovComp, m_ListGovPosComp)
        End Using
        m_ListGovComp.RemoveAll(Function(O) O.ChangeTracker.State = ObjectState.Deleted)
        RefreshGrid()
        Return True
    End Function

    Private Sub Modified()
        RaiseEvent CompositionChanged(Me, New EventArgs)
    End Sub

    Private Sub dgGovComps_AfterCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles dgGovComps.AfterCellUpdate
        If e.Cell.Column.Key = "GovType" OrElse e.Cell.Column.Key = "NumberOfGovernors" Then
            CalculateCurrent()
            dgGovComps.Refresh()
        End If
        Modified()
    End Sub

    Private Sub dgGovComps_AfterRowActivate(sender As Object, e As EventArgs) Handles dgGovComps.AfterRowActivate
        If m_ContainerToolBarManager Is Nothing Then Return
        m_ContainerToolBarManager.Tools("Composition_RemoveGovComp").SharedProps.Enabled = (dgGovComps.ActiveRow IsNot Nothing)
    End Sub

End Class
