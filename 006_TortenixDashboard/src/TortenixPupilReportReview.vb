' Hosts a pupil report review panel that lists teacher report statistics for a chosen provision
' period, optionally narrowed to one line manager. Display fills the three lookup combos and
' preselects the current user as line manager when they appear in that list. BuildRibbon merges
' the control's toolbar into a host ribbon tab, and RibbonToolClick handles the review tool. Every
' change to the period, the line manager checkbox or the manager combo reloads the grid source
' through RefreshData, so the grid follows the current filter.
Imports Tortenix.DataProxy
Imports Tortenix.DataObject
Imports Tortenix.CoreV4

Public Class TortenixPupilReportReview

    Public Sub Display(ByVal FunctionKey As String)

        ComboLookup.LookupProvisionPeriod(Me.cbxProvisionPeriod, Guid.Empty, 0, True)
        ComboLookup.LookupTeacher(Me.cbxTeacher)
        ComboLookup.LookupLineManager(Me.cbxLineManager)

        ' The cast relies on LookupLineManager having bound a BindingList of dtoTeacherLookup;
        ' setting Checked and Value here raises the change handlers, which reload the data.
        With CType(cbxLineManager.DataSource, System.ComponentModel.BindingList(Of dtoTeacherLookup))
            If .Any(Function(O) O.ID = Common.CurrenttblUser.UserID) Then
                chkLineManager.Checked = True
                cbxLineManager.Value = Common.CurrenttblUser.UserID
            End If
        End With

        m_FunctionKey = FunctionKey
    End Sub

#Region " - Class Level Variables -"
    Private m_RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab
    Private m_FunctionKey As String
#End Region

#Region " - Interface Events -"
    Public Event Modified As ModifiedEventHandler
    Public Delegate Sub ModifiedEventHandler(sender As Object, e As System.EventArgs)
#End Region


    Public Sub New()
        'Designer
        InitializeComponent()
        'Manually Docking the control
        Me.Dock = DockStyle.Fill
    End Sub


#Region " - Control Interface - "

    Public Sub BuildRibbon(ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)
        'Save the Ribbon Tab locally
        m_RibbonTab = RibbonTab
        '
        'Merge the Ribbon with the system ribbon.
        CoreFunctions.MergeRibbon("PupilReportReview_", RibbonTab, tbMain, 0)
        '
        'Display the control's ribbon tab
        m_RibbonTab.Visible = True
    End Sub

    Public Function RibbonToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        Select Case e.Tool.Key
            Case "PupilReportReview_ReviewReports"
                ' Authorisation needs a line manager, so the click still counts as handled after
                ' the message is shown.
                If chkLineManager.Checked = False OrElse cbxLineManager.Value Is Nothing Then
                    CoreFunctions.ShowInformation("Please select a line manager for report authorisation", "Report Review")
                    Return True
                End If
                Using frm As New frmPupilReportAuthorise

                    frm.Display(cbxProvisionPeriod.Value, cbxLineManager.Value)
                    ' The form may have disposed itself during Display, so it is shown, and the
                    ' data refreshed afterwards, only while it is still alive.
                    If frm.IsDisposed = False Then
                        frm.ShowDialog()
                        RefreshData()
                    End If
                End Using
                Return True
        End Select


        ' Unrecognised tool keys return False so the caller can handle them elsewhere.
        Return False
    End Function

    Public Sub RefreshData()
        'load data into table
        Using db As New PupilTuition(Common.ConnectionKey)
            ' The checkbox picks between the per-manager query and the whole-period query.
            If chkLineManager.Checked Then
                BSTeacherReportStats.DataSource = db.GetTeacherReportStatsForPeriodAndManager(cbxProvisionPeriod.Value, cbxLineManager.Value)
            Else
                BSTeacherReportStats.DataSource = db.GetTeacherReportStatsForPeriod(cbxProvisionPeriod.Value)
            End If
        End Using
    End Sub

    Public Sub UpdateData()
    End Sub

#End Region


    Private Sub chkLineManager_CheckedChanged(sender As Object, e As EventArgs) Handles chkLineManager.CheckedChanged
        ' Hiding the combo leaves its value in place; RefreshData ignores that value while the box
        ' is unchecked.
        cbxLineManager.Visible = chkLineManager.Checked
        RefreshData()
    End Sub

    Private Sub cbxLineManager_ValueChanged(sender As Object, e As EventArgs) Handles cbxLineManager.ValueChanged
        RefreshData()
    End Sub

    Private Sub cbxProvisionPeriod_ValueChanged(sender As Object, e As EventArgs) Handles cbxProvisionPeriod.ValueChanged
        RefreshData()
    End Sub
End Class
