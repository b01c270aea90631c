Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models

Partial Public Class TortenixSchedulePupils
    Inherits System.Windows.Forms.UserControl

#Region "Events"
    Public Delegate Sub ModifiedEventHandler()
    Public Delegate Sub ActivityPlanListModifiedEventHandler()
    Public Delegate Sub RequestSaveEventHandler()
#End Region

    ''' <summary>
    ''' Billing columns of the tuition grid, shown only while ShowPupilBIlling is set.
    ''' </summary>
    Private Shared ReadOnly BillingColumns As String() = {"ActivityRate", "Debtor", "PayerName", "Remission", "RemissionAmt", "PayerRemission", "PayerRemissionAmt",
                                                          "Subsidy", "EnrolmentFee", "GoodsValue", "VAT", "InvoiceStatusIndicator", "ParentalBilling", "ChargedPerPupil"}

    ''' <summary>
    ''' Pushes an edit still open in the tuition grid into its bound pupil provision.
    ''' </summary>
    Public Sub UpdateData()
        dgTuition.UpdateData()
    End Sub

    ''' <summary>
    ''' The pupil provisions of the selected provision's activity plan. Its pupils' tuition is read
    ''' into the shared tuition list the first time the plan is shown in the date range.
    ''' </summary>
    Private Function GetPupilProvisionList() As List(Of tblPupilProvision)
        Dim ActivityPlan As Guid = SelectedProvision.ActivityPlan
        If Not m_ActivityPlanPupilsInMemory.Contains(ActivityPlan) Then
            Using pupilTuitionDao As New Tortenix.Dashboard.PupilTuition(Common.ConnectionKey)
                pupilTuitionDao.GetPupilTuitionByActivityPlan(ActivityPlan, m_tblPupilTuitionList, m_FromDate, m_ToDate)
            End Using
            m_ActivityPlanPupilsInMemory.Add(ActivityPlan)
        End If
        Return (From t In m_tblPupilTuitionList
                From d In t.tblPupilTuitionDetails
                From p In d.tblPupilProvisions
                Select p).ToList
    End Function

    Private Sub dgTuition_refreshFilter()
        GetPupilProvisionsForSelectedProvision()
        bsPupilTuition.ResetBindings(False)
        lblPupilCnt.Text = String.Format("Pupils : {0}", m_tblPupilProvisionList.Count)
    End Sub

    Private Sub dgTuition_RefreshDisplayMode()
        Dim band As UltraGridBand = dgTuition.DisplayLayout.Bands(0)
        For Each key As String In BillingColumns
            If band.Columns.Exists(key) Then band.Columns(key).Hidden = Not m_ShowPupilBilling
        Next
    End Sub

    Private Sub dgTuition_AddHandlers()
        If Not m_dgTuitionHandlersEnabled Then
            AddHandler dgTuition.AfterCellUpdate, AddressOf dgTuition_AfterCellUpdate
            m_dgTuitionHandlersEnabled = True
        End If
    End Sub

    Private Sub dgTuition_RemoveHandlers()
        If m_dgTuitionHandlersEnabled Then
            RemoveHandler dgTuition.AfterCellUpdate, AddressOf dgTuition_AfterCellUpdate
            m_dgTuitionHandlersEnabled = False
        End If
    End Sub

    Private Sub dgTuition_AfterCellUpdate(ByVal sender As Object, ByVal e As CellEventArgs)
        m_isModified = True
        RaiseEvent Modified()
    End Sub

End Class
