Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

''' <summary>
''' The Events tab of the pupil and teacher record cards: a grid of the event schedules the pupil
''' is booked on, or the teacher takes (tblEventSchedule with its delegates, read and saved through
''' the Events client). The host calls BuildRibbon once, DisplayForPupil or DisplayForTeacher when
''' the tab is first shown, routes ribbon clicks through RibbonToolClick and saves through UpdateOk.
''' </summary>
Public Class TortenixEvents
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    Private components As System.ComponentModel.IContainer
    Friend WithEvents dgEvents As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents bsEvents As System.Windows.Forms.BindingSource
    Friend WithEvents tbEvents As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Dock = DockStyle.Fill

    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.dgEvents = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsEvents = New System.Windows.Forms.BindingSource(Me.components)
        Me.tbEvents = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)

        ' The ribbon that BuildRibbon merges into the host: one group, and the popup menu of the
        ' grid's right-click.
        Dim ribbontab1 As New Infragistics.Win.UltraWinToolbars.RibbonTab("Events", "Events")
        Dim ribbongroup1 As New Infragistics.Win.UltraWinToolbars.RibbonGroup("Events", "Events")
        Dim buttontool1 As New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewEvent")
        Dim buttontool2 As New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewEvent")
        Dim buttontool3 As New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewEvent")
        Dim popupmenutool1 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuEvents")

        buttontool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ribbongroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {buttontool1})
        ribbontab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {ribbongroup1})
        Me.tbEvents.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {ribbontab1})

        buttontool2.SharedProps.Caption = "View Event"
        buttontool2.SharedProps.AppearancesLarge.Appearance.Image = My.Resources.Event32
        buttontool2.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.Event16
        popupmenutool1.SharedProps.Caption = "Events"
        popupmenutool1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {buttontool3})
        Me.tbEvents.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {buttontool2, popupmenutool1})
        Me.tbEvents.Ribbon.Visible = False

        Me.SuspendLayout()
        '
        'dgEvents
        '
        Me.dgEvents.DataSource = Me.bsEvents
        Me.dgEvents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgEvents.Location = New System.Drawing.Point(0, 0)
        Me.dgEvents.Name = "dgEvents"
        Me.dgEvents.TabIndex = 0
        '
        'TortenixEvents
        '
        Me.Controls.Add(Me.dgEvents)
        Me.Name = "TortenixEvents"
        Me.Size = New System.Drawing.Size(1020, 441)
        Me.ResumeLayout(False)

    End Sub

#End Region

#Region " Declarations "

    Private m_FunctionKey As String
    Private m_dModifiedCallBack As [Delegate]
    Private m_dShowPopupMenu As [Delegate]
    Private m_tblEventScheduleList As List(Of tblEventSchedule)
    Private m_ContainerToolBarManager As UltraToolbarsManager

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Shows the event schedules the pupil is booked on. Must run before any right-click, since
    ''' the popup delegate is stored here.
    ''' </summary>
    Public Sub DisplayForPupil(ByVal FunctionKey As String, ByVal PupilID As Guid, ByVal dModifiedCallBack As [Delegate], ByVal dShowPopupMenu As [Delegate])
        Using EventManager As New Events(Common.ConnectionKey)
            Display(FunctionKey, EventManager.GetEventsForPupil(PupilID), dModifiedCallBack, dShowPopupMenu)
        End Using
    End Sub

    ''' <summary>
    ''' Shows the event schedules the teacher takes, as DisplayForPupil does for a pupil.
    ''' </summary>
    Public Sub DisplayForTeacher(ByVal FunctionKey As String, ByVal TeacherID As Guid, ByVal dModifiedCallBack As [Delegate], ByVal dShowPopupMenu As [Delegate])
        Using EventManager As New Events(Common.ConnectionKey)
            Display(FunctionKey, EventManager.GetEventsForTeacher(TeacherID), dModifiedCallBack, dShowPopupMenu)
        End Using
    End Sub

    ''' <summary>
    ''' Saves the schedules changed in the grid (a delegate's attendance, for one). Returns False,
    ''' saving nothing, while a changed schedule fails the events client's checks.
    ''' </summary>
    Public Function UpdateOk() As Boolean
        If m_tblEventScheduleList Is Nothing Then Return True
        dgEvents.UpdateData()

        Dim Changed As List(Of tblEventSchedule) = m_tblEventScheduleList.Where(Function(O) O.HasChanges).ToList
        If Changed.Count = 0 Then Return True

        Using EventManager As New Events(Common.ConnectionKey)
            Dim msg As String = EventManager.ValidateEventSchedules(Changed)
            If msg <> "" Then
                CoreFunctions.ShowErrorMessage(msg, "Events")
                Return False
            End If
            EventManager.UpdateEventSchedules(New UpdateContext(Common.CurrenttblUser.UserID, m_FunctionKey), Changed)
        End Using
        Return True
    End Function

#End Region

#Region " Ribbon Functions "

    Public Sub BuildRibbon(ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)
        m_ContainerToolBarManager = RibbonTab.Ribbon.ToolbarsManager
        ' The keys checked in RibbonToolClick and the popup name carry this prefix.
        CoreFunctions.MergeRibbon("Events_", RibbonTab, tbEvents, 0)
    End Sub

    ''' <summary>
    ''' Returns True once an events key is handled, even with no active row, and False for any
    ''' other key.
    ''' </summary>
    Public Function RibbonToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        Select Case e.Tool.Key
            Case "Events_ViewEvent"
                If dgEvents.ActiveRow IsNot Nothing AndAlso TypeOf dgEvents.ActiveRow.ListObject Is tblEventSchedule Then
                    ViewEvent(CType(dgEvents.ActiveRow.ListObject, tblEventSchedule))
                End If
                Return True
        End Select
        Return False
    End Function

#End Region

#Region " Grid "

    Private Sub Display(ByVal FunctionKey As String, ByVal tblEventScheduleList As List(Of tblEventSchedule), ByVal dModifiedCallBack As [Delegate], ByVal dShowPopupMenu As [Delegate])
        m_FunctionKey = FunctionKey
        m_dModifiedCallBack = dModifiedCallBack
        m_dShowPopupMenu = dShowPopupMenu
        m_tblEventScheduleList = tblEventScheduleList

        bsEvents.DataSource = m_tblEventScheduleList
        dgEvents.DataSource = bsEvents
        dgEvents.DataBind()
        FormatGrid()
    End Sub

    ''' <summary>
    ''' Shows the event and the schedule's date, times, venue and price, in this order; keys, costs
    ''' and the related records stay hidden.
    ''' </summary>
    Private Sub FormatGrid()
        If dgEvents.DisplayLayout.Bands.Count = 0 Then Exit Sub
        Dim band As UltraGridBand = dgEvents.DisplayLayout.Bands(0)
        For Each col As UltraGridColumn In band.Columns
            col.Hidden = True
            col.CellActivation = Activation.NoEdit
        Next

        Dim Shown As String(,) = {{"EventTitle", "Event"}, {"StartDate", "Date"}, {"StartTime", "Start"},
                                  {"FinishTime", "Finish"}, {"VenueName", "Venue"}, {"Sessions", "Sessions"},
                                  {"SellPrice", "Price"}, {"Notes", "Notes"}}
        For i As Integer = 0 To Shown.GetUpperBound(0)
            If band.Columns.Exists(Shown(i, 0)) Then
                With band.Columns(Shown(i, 0))
                    .Hidden = False
                    .Header.Caption = Shown(i, 1)
                    .Header.VisiblePosition = i
                End With
            End If
        Next
        If band.Columns.Exists("StartDate") Then band.Columns("StartDate").Format = "d"
        If band.Columns.Exists("StartTime") Then band.Columns("StartTime").Format = "HH:mm"
        If band.Columns.Exists("FinishTime") Then band.Columns("FinishTime").Format = "HH:mm"
    End Sub

    ''' <summary>
    ''' Opens the event's record card.
    ''' </summary>
    Private Sub ViewEvent(ByVal tblEventSchedule As tblEventSchedule)
        Dim frm As New frmEvent
        frm.Display(tblEventSchedule.EventID)
    End Sub

    Private Sub dgEvents_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgEvents.DoubleClickRow
        ' Only schedule rows open the event; expanded delegate rows are not schedules.
        If TypeOf e.Row.ListObject Is tblEventSchedule Then
            ViewEvent(CType(e.Row.ListObject, tblEventSchedule))
        End If
    End Sub

    Private Sub dgEvents_AfterCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles dgEvents.AfterCellUpdate
        If m_dModifiedCallBack IsNot Nothing Then m_dModifiedCallBack.DynamicInvoke()
    End Sub

    Private Sub dgEvents_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles dgEvents.MouseClick
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Dim element As Infragistics.Win.UIElement = Me.dgEvents.DisplayLayout.UIElement.ElementFromPoint(New Point(e.X, e.Y))
            If element IsNot Nothing Then
                ' Activating the clicked row first lets the menu act on that row.
                Dim aRow As Infragistics.Win.UltraWinGrid.UltraGridRow = element.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow))
                If aRow IsNot Nothing Then aRow.Activate()
            End If
            If m_dShowPopupMenu IsNot Nothing Then m_dShowPopupMenu.DynamicInvoke(New Object() {"Events_PopupMenuEvents"})
        End If
    End Sub

#End Region

End Class
