' A user control, docked to fill its parent, that lists a pupil's subscription memberships in a
' grid. Display fills the combos, fetches the memberships through a Subscription opened with the
' shared connection key, and binds them through bsSubscription to dgSubscription. Display also
' stores the popup-menu delegate, so it must run before a right-click reaches the grid.
' Double-clicking a membership row opens the subscription form for that row.
Imports Tortenix.CoreV4
Imports Tortenix.Models
Imports Tortenix.DataObject.Models
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid

Public Class TortenixPupilSubscription
    Private m_PupilID As Guid
    Private m_dShowPopupMenu As System.Delegate
    Private m_tblSubscriptionMembers As List(Of tblSubscriptionMember)

    Public Sub New()
        InitializeComponent()
        Me.Dock = DockStyle.Fill
    End Sub

    Public Sub Display(ByVal PupilID As Guid, ByVal dShowPopupMenu As System.Delegate)
        ComboLookup.LookupActivityRate(cbxCharge, "S", False)
        ComboLookup.LookupSubscription(cbxSubscription)
        m_PupilID = PupilID
        m_dShowPopupMenu = dShowPopupMenu
        Using _subscription As New Subscription(Common.ConnectionKey)
            m_tblSubscriptionMembers = _subscription.GetPupilSubscriptions(m_PupilID)
        End Using
        AddHandler dgSubscription.DoubleClickRow, AddressOf dgSubscription_DoubleClickRow
        bsSubscription.DataSource = m_tblSubscriptionMembers
        dgSubscription.DataSource = bsSubscription
    End Sub

    Public Sub BuildRibbon(ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)
        ' The prefix passed here is the one carried by the command key that RibbonToolClick
        ' matches.
        CoreV4.CoreFunctions.MergeRibbon("PupilSubscription_", RibbonTab, tbPupilSubscription, 0)
    End Sub

    ''' <summary>
    ''' True means the tool key matched a command known here; any other key returns False.
    ''' </summary>
    Public Function RibbonToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        Dim _strCommand As String = e.Tool.Key
        Select Case _strCommand
            Case "PupilSubscription_ViewBillingLog"
                Return True

        End Select
        Return False
    End Function

    Private Sub dgSubscription_DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs)
        ' Only rows of the tblSubscriptionMember band open the form; rows of any other band are
        ' ignored.
        If e.Row.Band.Key = "tblSubscriptionMember" Then
            Dim _frm As New Tortenix.Dashboard.frmSubscription
            _frm.Display(CType(e.Row.Cells("SubscriptionId").Value, Guid))
        End If

    End Sub

    Private Sub dgSubscription_MouseClick(sender As Object, e As MouseEventArgs) Handles dgSubscription.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim uiElem As Infragistics.Win.UIElement = CType(dgSubscription.DisplayLayout.UIElement, Infragistics.Win.UIElement).ElementFromPoint(New Point(e.X, e.Y))
            If (Not uiElem Is Nothing) Then
                ' GetContext finds the row that owns the clicked element; a click on a header or
                ' on empty space gives Nothing, so no row is activated but the menu still opens.
                Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow = DirectCast(uiElem.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow)), Infragistics.Win.UltraWinGrid.UltraGridRow)
                If (Not row Is Nothing) Then row.Activate()
                ' The menu key is the only argument passed to the delegate given to Display.
                m_dShowPopupMenu.DynamicInvoke(New Object() {"PupilSubscription_PopupMenuSubscriptions"})
            End If
        End If
    End Sub
End Class
