''' <summary>
''' A user control that lists one pupil's group memberships in a grid, with billing periods as child
''' rows. Display loads the memberships, binds them through a binding source and sorts the child
''' band. It also stores the popup delegate, which right-click uses, so Display must run before the
''' grid is right-clicked. Double-clicking a top-level row opens that group's form. Ribbon tools are
''' merged in under a "PupilGroup_" key prefix and answered by RibbonToolClick.
''' </summary>
Public Class TortenixPupilGroup
    Inherits System.Windows.Forms.UserControl


#Region " Declarations "

    Private m_PupilID As Guid
    Private m_tblGroupMember As List(Of Tortenix.DataObject.Models.tblGroupMember)
    Private m_dShowPopupMenu As [Delegate]

#End Region

#Region " Constructors "

    Public Sub New()
        InitializeComponent()
        Me.Dock = DockStyle.Fill
        ' Any exception during the setup below is caught and ignored, so the control is still
        ' created.
        Try
            AddHandler dgGroup.DoubleClickRow, AddressOf dgGroup_DoubleClickRow

            ' The product key is lower-cased before comparing, so any casing of that key hides the
            ' billing-period child band.
            If Tortenix.CoreV4.Common.Product IsNot Nothing AndAlso Tortenix.CoreV4.Common.Product.Key.ToLower.ToString = "ensemblemanager" Then
                dgGroup.DisplayLayout.Bands("FK_tblGroupMember_tblGroupMemberBillingPeriod").Hidden = True
            End If


            ComboLookup.LookupSubject(cbxSubject)

            ComboLookup.LookupGroup(cbxGroup)

            ComboLookup.LookupLeaveReason(cbxLeaveReason)

            ComboLookup.LookupBillingType(cbxBillingType)
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region " Public Methods "

    Public Sub Display(ByVal PupilID As Guid, ByVal dShowPopupMenu As [Delegate])
        m_PupilID = PupilID
        m_dShowPopupMenu = dShowPopupMenu
        Using PupilGroupManager As New PupilGroup(CoreV4.Common.ConnectionKey)
            m_tblGroupMember = PupilGroupManager.GetPupilGroup(m_PupilID)
        End Using

        bsGroupMember.DataSource = m_tblGroupMember
        dgGroup.DataSource = bsGroupMember

        ' The year column is added first, so it is the primary sort and the period number breaks
        ' ties. The False argument makes both ascending, so 2023/2 comes before 2024/1.
        dgGroup.DisplayLayout.Bands(1).SortedColumns.Add("BillingPeriodYear", False)
        dgGroup.DisplayLayout.Bands(1).SortedColumns.Add("BillingPeriodNo", False)

    End Sub

#End Region

#Region " Ribbon Functions "

    Public Sub BuildRibbon(ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)
        CoreV4.CoreFunctions.MergeRibbon("PupilGroup_", RibbonTab, tbPupilGroup, 0)
    End Sub

    Public Function RibbonToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        Dim sToolKey As String = CType(e, Infragistics.Win.UltraWinToolbars.ToolEventArgs).Tool.Key
        ' True tells the caller the tool was handled. Only the "PupilGroup_ViewBillingLog" key
        ' returns True; every other key returns False.
        Select Case sToolKey
            Case "PupilGroup_ViewBillingLog"
                Return True
        End Select
        Return False
    End Function

#End Region

    Private Sub dgGroup_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs)
        If e.Row.Band.Key = "tblGroupMember" Then ' ensure that expanded child bands are not triggered
            Dim frm As New frmGroup
            frm.Display(e.Row.Cells("GroupId").Value)
        End If
    End Sub

    Private Sub dgGroup_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles dgGroup.MouseClick
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            ' Hit-tests the grid at the click position to find the element under the cursor.
            Dim element As Infragistics.Win.UIElement = Me.dgGroup.DisplayLayout.UIElement.ElementFromPoint(New Point(e.X, e.Y))
            If element IsNot Nothing Then
                Dim aRow As Infragistics.Win.UltraWinGrid.UltraGridRow = element.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow))
                ' The row is activated first, so the menu acts on it. The menu still opens when
                ' the click hits no row.
                If aRow IsNot Nothing Then aRow.Activate()
                m_dShowPopupMenu.DynamicInvoke(New Object() {"PupilGroup_PopupMenuGroups"})
            End If
        End If
    End Sub


End Class
