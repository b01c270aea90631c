' Shows one governor's application records in a grid and lets the host ribbon add, edit and delete
' them, keeping every change in memory until UpdateOk saves the whole list in one call.
' BuildRibbon has to run before Display or any row activation, because both set the enabled state
' of tools on the toolbar manager it stores. Deleting flags loaded records as Deleted, and
' RefreshGrid hides them. Records added in this session are instead removed outright. The dialog
' form hands records back through ChangesApplied, and GovApplicationsChanged tells the host that
' something changed.
Imports Tortenix.CoreV4

Public Class TortenixGovApplication

#Region "Properties"
    Private m_ContainerToolBarManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Private m_Governor As Guid
    ''' <summary>
    ''' Holds every record fetched for the governor, including those flagged Deleted, so that
    ''' UpdateOk can pass all of them to the save.
    ''' </summary>
    Private m_tblGovApplicationList As List(Of Tortenix.DataObject.Models.tblGovApplication)

    Public Event GovApplicationsChanged(ByVal sender As Object, ByVal e As EventArgs)

#End Region

    Public Sub New()
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ComboLookup.LookupSchool(cbxSchool)
        ComboLookup.LookupSchool(cbxReferredToSchool)
        ComboLookup.LookupSchoolType(cbxSchoolType)
    End Sub

    Private Sub RefreshGrid()
        ' Each call binds a fresh filtered copy, so records added to the field show only after
        ' another RefreshGrid. For example, three records with one flagged Deleted appear as two
        ' rows.
        bsGovApplication.DataSource = m_tblGovApplicationList.Where(Function(tblGovApplication) tblGovApplication.ChangeTracker.State <> DataObject.Models.ObjectState.Deleted).ToList
    End Sub

    Public Overloads Sub Dispose()
        m_tblGovApplicationList = Nothing
        CoreFunctions.DisposeChildControls(Me)
    End Sub


    Public Sub Display(ByVal GovernorID As Guid)
        m_Governor = GovernorID
        If m_tblGovApplicationList Is Nothing Then
        Else
            m_tblGovApplicationList.Clear()
        End If
        Using objBiz As New Governor1(Common.ConnectionKey)
            m_tblGovApplicationList = objBiz.GetGovApplications(m_Governor)
        End Using

        RefreshGrid()
        dgAdjustments.DataSource = bsGovApplication

        ' Right after a load no record is flagged yet, so this count is the number of rows shown.
        If m_tblGovApplicationList.Count = 0 Then
            m_ContainerToolBarManager.Tools("Application_Delete").SharedProps.Enabled = False
            m_ContainerToolBarManager.Tools("Application_Edit").SharedProps.Enabled = False
        Else
            m_ContainerToolBarManager.Tools("Application_Delete").SharedProps.Enabled = True
            m_ContainerToolBarManager.Tools("Application_Edit").SharedProps.Enabled = True
        End If
    End Sub

    Public Sub BuildRibbon(ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)
        CoreFunctions.MergeRibbon("Application_", RibbonTab, tbManager, 0)
        ' Every later tool lookup goes through this manager, which is why it must be set before
        ' Display or AfterRowActivate runs.
        m_ContainerToolBarManager = RibbonTab.Ribbon.ToolbarsManager
        m_ContainerToolBarManager.Tools("Application_Delete").SharedProps.Enabled = False
        m_ContainerToolBarManager.Tools("Application_Edit").SharedProps.Enabled = False
    End Sub

    Public Function IsValid() As Boolean

        ' Only commits pending grid cell edits into the bound records; validation always passes.
        dgAdjustments.UpdateData()

        Return True

    End Function

    Public Function UpdateOk() As Boolean

        ' Pushes any in-progress cell edit into its record so the save sees it.
        dgAdjustments.UpdateData()
        Try
            ' If Display never ran there is nothing to save, and the method still reports success.
            If m_tblGovApplicationList Is Nothing Then
            Else
                Dim CTX As New DataObject.UpdateContext(Common.CurrenttblUser.UserID, "GovApplication")
                Using MO As New Governor1(Common.ConnectionKey)
                    MO.UpdateGovApplications(CTX, m_tblGovApplicationList)
                End Using
            End If
        Catch ex As Exception
            ' Rethrows so the caller sees the failure; True is returned only after a successful
            ' save.
            Throw

        End Try

        Return True

    End Function

    Public Function RibbonToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        Select Case e.Tool.Key
            Case "Application_New"
                Using frm As New frmGovApplication
                    AddHandler frm.ChangesBeingApplied, AddressOf ChangesApplied
                    frm.AddApplication(m_Governor)
                    frm.ShowDialog()
                End Using
                ' Runs after the dialog closes so records appended by ChangesApplied become
                ' visible.
                RefreshGrid()

            Case "Application_Delete"
                If dgAdjustments.ActiveRow Is Nothing Then
                Else
                    Dim adj As DataObject.Models.tblGovApplication = dgAdjustments.ActiveRow.ListObject
                    ' A record added in this session is removed from the list. Flagging a loaded
                    ' record as Deleted keeps it in the list passed to the save.
                    If adj.ChangeTracker.State = DataObject.Models.ObjectState.Added Then
                        m_tblGovApplicationList.Remove(adj)
                    Else
                        adj.ChangeTracker.State = DataObject.Models.ObjectState.Deleted
                    End If
                    RefreshGrid()
                    modified()
                End If
            Case "Application_Edit"
                If dgAdjustments.ActiveRow Is Nothing Then
                Else
                    EditAdjustment(dgAdjustments.ActiveRow.ListObject)
                End If

            Case Else

                ' Tells the caller this key was not handled here.
                Return False

        End Select

        Return True
    End Function

    Private Sub modified()
        RaiseEvent GovApplicationsChanged(Me, New System.EventArgs)
    End Sub

    Private Sub ChangesApplied(ByVal sender As Object, ByVal e As GovApplication_EventArgs)
        ' Only records in the Added state are appended; records in other states are not added to
        ' the list again.
        If e.m_tblGovApplication.ChangeTracker.State = DataObject.Models.ObjectState.Added Then
            m_tblGovApplicationList.Add(e.m_tblGovApplication)
        End If
        RaiseEvent GovApplicationsChanged(Me, New EventArgs)
    End Sub


    Private Sub EditAdjustment(ByVal m_tblGovApplication As DataObject.Models.tblGovApplication)
        Dim frm As New frmGovApplication
        AddHandler frm.ChangesBeingApplied, AddressOf ChangesApplied
        frm.EditApplication(m_tblGovApplication)
    End Sub

    Private Sub dgAdjustments_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgAdjustments.AfterRowActivate
        ' Delete and Edit are enabled only while a row is active.
        If dgAdjustments.ActiveRow Is Nothing Then
            m_ContainerToolBarManager.Tools("Application_Delete").SharedProps.Enabled = False
            m_ContainerToolBarManager.Tools("Application_Edit").SharedProps.Enabled = False
        Else
            m_ContainerToolBarManager.Tools("Application_Delete").SharedProps.Enabled = True
            m_ContainerToolBarManager.Tools("Application_Edit").SharedProps.Enabled = True
        End If

    End Sub

    Private Sub dgAdjustments_DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgAdjustments.DoubleClickRow
        EditAdjustment(e.Row.ListObject)
    End Sub
    Private Sub TortenixGovApplication_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not Me.DesignMode Then
            ' Runs only at runtime, repeating the school type lookup the constructor already made.
            ComboLookup.LookupSchoolType(Me.cbxSchoolType)
        End If
    End Sub
End Class
