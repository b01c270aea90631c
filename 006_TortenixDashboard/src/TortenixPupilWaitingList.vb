' A user control that shows one pupil's individual and group waiting-list entries in two grids
' inside a split container, and lets ribbon tools view or delete the entry in whichever grid was
' last clicked. Display loads both lists, binds them and collapses the side with no entries. It
' reads the toolbar manager, so BuildRibbon must run first. Edits open maintenance forms that
' receive the host's modified delegate. Deletes call MarkAsDeleted, rebind the grid without
' deleted entities and invoke that delegate; UpdateWaitingList later sends the full held lists
' back through the data proxies.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.DataProxy
Imports Tortenix.DataObject
Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models
Imports System.ComponentModel

Public Class TortenixPupilWaitingList
    ''' <summary>
    ''' Identifies which grid the ribbon View and Delete tools act on.
    ''' </summary>
    Private Enum SelectedGrid
        GroupWaitingList
        PupilWaitingList
    End Enum
    ''' <summary>
    ''' Starts on the pupil grid; grid clicks and the empty-list checks in Display change it.
    ''' </summary>
    Dim m_selectedGrid As SelectedGrid = SelectedGrid.PupilWaitingList
    ''' <summary>
    ''' Each edit replaces these references with a new form, so they point only at the most recently
    ''' opened maintenance form.
    ''' </summary>
    Private WithEvents frmPupilWaitingList As frmPupilWaitingListMaintain
    Private WithEvents frmGroupWaitingList As frmGroupWaitingListMaintain

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Dock = DockStyle.Fill

    End Sub

    ''' <summary>
    ''' Supplied by the host; invoked on the parent form after a delete and passed to each
    ''' maintenance form.
    ''' </summary>
    Private m_dModified As System.Delegate
    ''' <summary>
    ''' These lists stay the same instances from Display to UpdateWaitingList; the refresh methods
    ''' bind filtered copies, so entities marked deleted remain in them and are still passed to the
    ''' update calls.
    ''' </summary>
    Private m_tblPupilWaitingList As List(Of tblPupilWaitingList)
    Private m_tblGroupWaitingList As List(Of tblGroupWaitingList)
    ''' <summary>
    ''' Passed into the UpdateContext built when saving.
    ''' </summary>
    Private m_FunctionKey As String
    ''' <summary>
    ''' Set only by BuildRibbon, so Display throws if both lists are empty and BuildRibbon has not
    ''' run.
    ''' </summary>
    Private m_ContainerToolbarManager As UltraToolbarsManager

    ''' <summary>
    ''' Each data-proxy object is disposed straight after its single query, so the grids are bound
    ''' to plain lists held in memory.
    ''' </summary>
    Public Sub Display(FunctionKey As String, PupilID As Guid, dModified As System.Delegate)
        m_FunctionKey = FunctionKey
        m_dModified = dModified
        Using waitinglist = New PupilWaitingList(Common.ConnectionKey)
            m_tblPupilWaitingList = waitinglist.GetPupilWaitingListByPupil(PupilID)
        End Using
        Using GroupWaitinglist = New GroupWaitingList(Common.ConnectionKey)
            m_tblGroupWaitingList = GroupWaitinglist.GetGroupWaitingListByPupil(PupilID)
        End Using
        bsPupilWaitingList.DataSource = m_tblPupilWaitingList
        bsGroupWaitingList.DataSource = m_tblGroupWaitingList
        dgWaitingList1.DataSource = bsPupilWaitingList
        ' With no entries at all there is nothing to view or delete, so both ribbon tools are
        ' disabled.
        If m_tblPupilWaitingList.Count = 0 AndAlso m_tblGroupWaitingList.Count = 0 Then
            m_ContainerToolbarManager.Tools.[Item]("WaitingList_ViewWaitingList").SharedProps.Enabled = False
            m_ContainerToolbarManager.Tools.[Item]("WaitingList_DeleteWaitingList").SharedProps.Enabled = False
        End If
        ' When the pupil list is empty, its panel is hidden and its Click handler is removed so
        ' selection cannot move back to the hidden grid.
        If m_tblPupilWaitingList.Count = 0 Then
            m_selectedGrid = SelectedGrid.GroupWaitingList
            RemoveHandler dgWaitingList1.Click, AddressOf dgWaitingList1_Click
            Me.SplitContainer1.Panel1Collapsed = True
        End If
        ' This check runs second, so if both lists are empty the selection ends as
        ' PupilWaitingList.
        If m_tblGroupWaitingList.Count = 0 Then
            m_selectedGrid = SelectedGrid.PupilWaitingList
            RemoveHandler dgGroupWaitingList.Click, AddressOf dgGroupWaitingList_Click
            Me.SplitContainer1.Panel2Collapsed = True
        End If

        SetPayerNames()
    End Sub
    ''' <summary>
    ''' Fills the unbound PayerName cell from the Debtor GUID, opening a Contact proxy per row; rows
    ''' whose Debtor text is empty are skipped. Only the pupil grid is walked, even when called
    ''' after the group grid is refreshed.
    ''' </summary>
    Private Sub SetPayerNames()
        Dim rowEnum As RowEnumerator = dgWaitingList1.Rows.GetEnumerator
        While rowEnum.MoveNext
            Dim Row As UltraGridRow = CType(rowEnum.Current, UltraGridRow)
            Using Contact = New Contact(Common.ConnectionKey)
                If Row.Cells("Debtor").Value.ToString <> "" Then Row.Cells("PayerName").Value = Contact.GetContactFullName(CType(Row.Cells("Debtor").Value, Guid))
            End Using
        End While
    End Sub
    ''' <summary>
    ''' Both saves share one UpdateContext built from the current user and the function key; the
    ''' pupil list goes in a single call, group entries one call each.
    ''' </summary>
    Public Sub UpdateWaitingList()
        Dim context As New UpdateContext(Common.CurrenttblUser.UserID, m_FunctionKey)
        Using Waiting = New PupilWaitingList(Common.ConnectionKey)
            Waiting.UpdatePupilWaitingList(context, m_tblPupilWaitingList)
        End Using
        Using Waiting = New GroupWaitingList(Common.ConnectionKey)
            For Each Item In m_tblGroupWaitingList
                Waiting.UpdateGroupWaiting(context, Item)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Double-clicking a row edits the entity bound to it, the same as the View ribbon tool.
    ''' </summary>
    Private Sub dgWaitingLists_DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgWaitingList1.DoubleClickRow
        EditPupilWaitingListItem(CType(e.Row.ListObject, tblPupilWaitingList))
    End Sub
    Private Sub dgGroupWaitingList_DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgGroupWaitingList.DoubleClickRow
        EditGroupWaitingListItem(CType(e.Row.ListObject, tblGroupWaitingList))
    End Sub

    ''' <summary>
    ''' Entries already moved into tuition (PupilTuitionID set) are read-only; otherwise a new
    ''' maintenance form is opened for the entity.
    ''' </summary>
    Private Sub EditPupilWaitingListItem(tblPupilWaitingList As tblPupilWaitingList)
        If tblPupilWaitingList.PupilTuitionID.HasValue Then
            CoreFunctions.ShowInformation("This Waiting List item has been transferred into tuition so the waiting list item cannot be edited.", "Edit Waiting List")
            Exit Sub
        End If
        frmPupilWaitingList = New frmPupilWaitingListMaintain()
        frmPupilWaitingList.Display(tblPupilWaitingList, m_dModified)
        frmPupilWaitingList.BringToFront()
    End Sub

    ''' <summary>
    ''' Same rule for group entries: a set GroupMemberID means the pupil has joined the group, so no
    ''' edit form opens.
    ''' </summary>
    Private Sub EditGroupWaitingListItem(tblGroupWaitingList As tblGroupWaitingList)
        If tblGroupWaitingList.GroupMemberID.HasValue Then
            CoreFunctions.ShowInformation("This Waiting List item has been transferred into a group membership so the waiting list item cannot be edited.", "Edit Waiting List")
            Exit Sub
        End If
        frmGroupWaitingList = New frmGroupWaitingListMaintain()
        frmGroupWaitingList.Display(tblGroupWaitingList, m_dModified)
        frmGroupWaitingList.BringToFront()
    End Sub


    ''' <summary>
    ''' Stores the ribbon's toolbar manager for Display and merges this control's toolbar into the
    ''' tab using the "WaitingList_" key prefix that RibbonToolClick matches on.
    ''' </summary>
    Public Sub BuildRibbon(RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)
        m_ContainerToolbarManager = RibbonTab.Ribbon.ToolbarsManager
        CoreFunctions.MergeRibbon("WaitingList_", RibbonTab, tbPupilWaitingList, 0)
    End Sub

    ''' <summary>
    ''' Returns True when the tool key belongs to this control, even if no row is active or the
    ''' delete is refused for a transferred entry. Returns False for other keys and when the user
    ''' declines the receipt question.
    ''' </summary>
    Public Function RibbonToolClick(e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        Select Case e.Tool.Key
            Case "WaitingList_ViewWaitingList"

                ' The active row of the last-clicked grid is used; with no active row nothing
                ' happens but the click still counts as handled.
                Select Case m_selectedGrid
                    Case SelectedGrid.GroupWaitingList
                        If Not dgGroupWaitingList.ActiveRow Is Nothing Then
                            EditGroupWaitingListItem(CType(dgGroupWaitingList.ActiveRow.ListObject, tblGroupWaitingList))
                        End If
                        Return True
                    Case SelectedGrid.PupilWaitingList
                        If Not dgWaitingList1.ActiveRow Is Nothing Then
                            EditPupilWaitingListItem(CType(dgWaitingList1.ActiveRow.ListObject, tblPupilWaitingList))
                        End If
                        Return True
                End Select
            Case "WaitingList_DeleteWaitingList"
                Select Case m_selectedGrid
                    Case SelectedGrid.GroupWaitingList
                        If Not dgGroupWaitingList.ActiveRow Is Nothing Then
                            Dim tblGroupWaitingList = CType(dgGroupWaitingList.ActiveRow.ListObject, tblGroupWaitingList)
                            ' Group entries whose pupil is already a member cannot be deleted.
                            If tblGroupWaitingList.GroupMemberID.HasValue Then
                                CoreFunctions.ShowErrorMessage("You cannot delete this Waiting List item as the pupil has already been added to the group", "Delete Group Waiting List")
                            Else
                                ' If the entry carries a payslip, its line with the matching
                                ' TransLineNo decides the warning: a non-empty PaySlipNo gets the
                                ' "banked" message, an empty one the "not banked" message. If no
                                ' line matches, the delete goes ahead with no question.
                                If tblGroupWaitingList.PayslipTransID.HasValue Then
                                    Dim Payslip As New tblPayslip
                                    Using Paysl = New Payslip(Common.ConnectionKey)
                                        Payslip = Paysl.GetPayslip(tblGroupWaitingList.PayslipTransID.Value)
                                    End Using
                                    For Each PayslipLine In Payslip.tblPayslipLines
                                        If PayslipLine.TransLineNo = tblGroupWaitingList.PayslipLineNo Then
                                            If PayslipLine.PaySlipNo <> "" Then
                                                If CoreFunctions.Question("This WaitingList included a receipt and this receipt has been banked - Note deleting this WaitingList will not delete the receipt from the payers account", "Delete Waiting List") = False Then
                                                    Return False
                                                End If
                                            Else
                                                If CoreFunctions.Question("This WaitingList included a receipt and this receipt has not been banked - Note deleting this WaitingList will delete the receipt from the payers account", "Delete Waiting List") = False Then
                                                    Return False
                                                End If
                                            End If
                                            Exit For
                                        End If
                                    Next
                                End If
                                ' The entity stays in m_tblGroupWaitingList; RefreshGrid2 hides it
                                ' by its change-tracker state.
                                tblGroupWaitingList.MarkAsDeleted()
                                RefreshGrid2()
                                Me.ParentForm.Invoke(m_dModified)
                            End If
                        End If
                        Return True
                    Case SelectedGrid.PupilWaitingList
                        If Not dgWaitingList1.ActiveRow Is Nothing Then
                            Dim tblPupilWaitingList = CType(dgWaitingList1.ActiveRow.ListObject, tblPupilWaitingList)
                            ' Pupil entries already allocated to a lesson cannot be deleted;
                            ' otherwise the same payslip check as the group branch follows.
                            If tblPupilWaitingList.PupilTuitionID.HasValue Then
                                CoreFunctions.ShowErrorMessage("You cannot delete this WaitingList as the pupil has already been allocated to a lesson", "Delete WaitingList")
                            Else
                                If tblPupilWaitingList.PayslipTransID.HasValue Then
                                    Dim Payslip As New tblPayslip
                                    Using Paysl = New Payslip(Common.ConnectionKey)
                                        Payslip = Paysl.GetPayslip(tblPupilWaitingList.PayslipTransID.Value)
                                    End Using
                                    For Each PayslipLine In Payslip.tblPayslipLines
                                        If PayslipLine.TransLineNo = tblPupilWaitingList.PayslipLineNo Then
                                            If PayslipLine.PaySlipNo <> "" Then
                                                If CoreFunctions.Question("This WaitingList included a receipt and this receipt has been banked - Note deleting this WaitingList will not delete the receipt from the payers account", "Delete WaitingList") = False Then
                                                    Return False
                                                End If
                                            Else
                                                If CoreFunctions.Question("This WaitingList included a receipt and this receipt has not been banked - Note deleting this WaitingList will delete the receipt from the payers account", "Delete WaitingList") = False Then
                                                    Return False
                                                End If
                                            End If
                                            Exit For
                                        End If
                                    Next
                                End If
                                ' Mark, rebind, then notify the host, in the same order as the
                                ' group branch.
                                tblPupilWaitingList.MarkAsDeleted()
                                RefreshGrid()
                                Me.ParentForm.Invoke(m_dModified)
                            End If
                        End If
                        Return True
                End Select
        End Select

        Return False
    End Function

    ''' <summary>
    ''' Transferred entries are shown struck through. Both states are set explicitly because rows
    ''' are re-initialised on rebinding.
    ''' </summary>
    Private Sub dgWaitingList1_InitializeRow(sender As Object, e As InitializeRowEventArgs) Handles dgWaitingList1.InitializeRow
        Dim waitinglistitem = CType(e.Row.ListObject, tblPupilWaitingList)
        If waitinglistitem.PupilTuitionID.HasValue Then
            e.Row.Appearance.FontData.Strikeout = DefaultableBoolean.True
        Else
            e.Row.Appearance.FontData.Strikeout = DefaultableBoolean.False
        End If
    End Sub
    Private Sub dgGroupWaitingList_InitializeRow(sender As Object, e As InitializeRowEventArgs) Handles dgGroupWaitingList.InitializeRow
        Dim waitinglistitem = CType(e.Row.ListObject, tblGroupWaitingList)
        If waitinglistitem.GroupMemberID.HasValue Then
            e.Row.Appearance.FontData.Strikeout = DefaultableBoolean.True
        Else
            e.Row.Appearance.FontData.Strikeout = DefaultableBoolean.False
        End If
    End Sub

    ''' <summary>
    ''' The DesignMode guard keeps the lookup calls from running in the designer. The pupil combos
    ''' are filled first, then the group ones; the code letters are passed as they stand.
    ''' </summary>
    Private Sub TortenixPupilWaitingList_Load(sender As Object, e As EventArgs) Handles Me.Load
        If DesignMode = False Then
            ComboLookup.LookupActivity(cbxActivity, "T")
            ComboLookup.LookupResourceGroup(cbxResourceGroup)
            ComboLookup.LookupSubject(cbxSubject)
            ComboLookup.LookupTeacher(cbxTeacher)
            ComboLookup.LookupActivityRate(cbxActivityRate, "P", False)
            ComboLookup.LookupBillingType(cbxBillingType)
            'Groups
            ComboLookup.LookupSubject(cbxGroupSubject)
            ComboLookup.LookupGroup(cbxGroup)
            ComboLookup.LookupActivityRate(cbxGroupActivityRate, "G", False)
            ComboLookup.LookupTeacher(cbxGroupTeacher)
            ComboLookup.LookupSubsidy(cbxSubsidy)
            ComboLookup.LookupAssessment(cbxAssessment)
            ComboLookup.LookupRemission(cbxGroupRemission)
        End If
    End Sub

    ''' <summary>
    ''' Clicking a grid makes it the target of the ribbon tools.
    ''' </summary>
    Private Sub dgWaitingList1_Click(sender As Object, e As EventArgs) Handles dgWaitingList1.Click
        m_selectedGrid = SelectedGrid.PupilWaitingList
    End Sub

    Private Sub dgGroupWaitingList_Click(sender As Object, e As EventArgs) Handles dgGroupWaitingList.Click
        m_selectedGrid = SelectedGrid.GroupWaitingList
    End Sub

    ''' <summary>
    ''' Builds a new list without entities in the Deleted state and rebinds it. For example, with
    ''' three group entries and one deleted, the grid shows two while m_tblGroupWaitingList still
    ''' holds three for UpdateWaitingList.
    ''' </summary>
    Private Sub RefreshGrid2()
        Dim pupils = New List(Of tblGroupWaitingList)
        For Each WaitingListItem In m_tblGroupWaitingList
            If CType(WaitingListItem, IObjectWithChangeTracker).ChangeTracker.State <> ObjectState.Deleted Then pupils.Add(WaitingListItem)
        Next
        bsGroupWaitingList.DataSource = pupils
        dgGroupWaitingList.DataSource = bsGroupWaitingList
        dgGroupWaitingList.DataBind()
        SetPayerNames()
    End Sub

    ''' <summary>
    ''' Pupil counterpart of RefreshGrid2. Rebinding clears the PayerName cells, so SetPayerNames
    ''' must run again afterwards.
    ''' </summary>
    Private Sub RefreshGrid()
        Dim pupils = New List(Of tblPupilWaitingList)
        For Each WaitingListItem In m_tblPupilWaitingList
            If CType(WaitingListItem, IObjectWithChangeTracker).ChangeTracker.State <> ObjectState.Deleted Then pupils.Add(WaitingListItem)
        Next
        bsPupilWaitingList.DataSource = pupils
        dgWaitingList1.DataSource = bsPupilWaitingList
        dgWaitingList1.DataBind()
        SetPayerNames()
    End Sub

End Class
