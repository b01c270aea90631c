' Presents one user group as a record card and lets the user move functions between an "available"
' grid and two "allocated" grids, one for execute rights and one for read/write rights. Populate
' loads the group, DisplayData fills the description, and BuildAvailableFunctionList builds a
' DataTable of all loaded functions. Each function's Allocated flag decides whether it shows as
' available. The Add and Remove buttons create or mark-delete tblUserGroupRight objects and flip
' that flag. RefreshAllocatedGrids then rebuilds both allocated lists. UpdateData drops rights
' whose Allocated flag is False, and UpdateOK saves the group and keeps the lookup list in step.
Imports System.ComponentModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.CoreFunctions
Imports Infragistics.Win.UltraWinGrid

Public Class frmUserGroup

#Region "Form Overrides"

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        AddHandler txtUserGroupDsc.TextChanged, AddressOf FormDataChanged
    End Sub

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "UserGroups"
    End Sub

    Private Sub frmUserGroup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    ''' <summary>
    ''' An empty ID starts a new group. Otherwise the group is fetched; if the fetch returns
    ''' Nothing, a fresh group is used instead. If loading throws, the error is shown and the
    ''' function returns the default Guid.Empty without displaying anything.
    ''' </summary>
    Public Overrides Function Populate(DisplayType As formDisplayType, ID As Guid) As Guid
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then
            tblUserGroup = New tblUserGroup()
            Exists = False
        Else
            Try
                SyncLookupView(ID)
                Using _userGroup As UserGroup = New UserGroup(Common.ConnectionKey)
                    tblUserGroup = _userGroup.GetUserGroup(ID)
                End Using
                Exists = True

            Catch Ex As Exception
                ShowErrorMessage(Ex.Message, "User Groups")
                Exit Function
            End Try
        End If

        If tblUserGroup Is Nothing Then
            tblUserGroup = New tblUserGroup()
            Exists = False
        End If
        ' Change tracking must start before the record is shown, so later allocation and deletion
        ' edits are recorded against this object.
        tblUserGroup.StartTrackingAll
        RecordCardDTO = tblUserGroup
        ' The returned ID comes from the loaded object, so for a new group it is whatever the new
        ' tblUserGroup holds, not the Guid.Empty passed in.
        ID = tblUserGroup.UserGroup

        DisplayData()

        dgAllocated.Selected.Rows.Clear()
        dgAllocatedExecute.Selected.Rows.Clear()
        dgAvailable.Selected.Rows.Clear()
        dgAllocatedExecute.ActiveRow = Nothing

        ' The group with the all-F ID gets every function in BuildAvailableFunctionList, so its
        ' editing panel is disabled.
        If ID = Guid.Parse("FFFFFFFF-FFFF-FFFF-FFFF-FFFFFFFFFFFF") Then
            frmBase_Fill_Panel.Enabled = False
        Else
            frmBase_Fill_Panel.Enabled = True
        End If

        Return ID
    End Function

    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Modified = True
    End Sub

    Public Overrides Function UpdateOK() As Boolean
        Try
            ' Only an exactly empty box is rejected; a description made of spaces passes this
            ' check.
            If txtUserGroupDsc.Text = "" Then
                ShowErrorMessage("Please enter the user group description", "User Group")
                Return False
            End If

            ' The lookup list is only touched for edits of a record that is not being deleted. An
            ' existing group updates the current lookup row in place, while a new one appends a
            ' row through AddNew.
            If (CurDisplayType = formDisplayType.Edit AndAlso
                tblUserGroup.ChangeTracker.State <> ObjectState.Deleted) Then

                Dim _New As dtoUserGroupLookup
                If Exists Then
                    _New = LKbm.Current
                Else
                    _New = LKView.AddNew
                End If

                _New.ID = tblUserGroup.UserGroup
                _New.UserGroupDsc = tblUserGroup.UserGroupDsc

                ' AddNew is left in a state where it is expecting the calling program to change the 
                '        properties of the new record, so it will remain in an "Add" state until the next
                '        change. This means that having made a change to the list of available sites, this
                '        added site must have a change applied or it will not be saved in the database. 
                '        Adding a new record to a bindingsourc when the bindingsouce is bound to an 
                '        underling bindings source, and neither is bound to a grid, seems to cause this
                '        issue.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                ' Restoring the saved position leaves the lookup's current record where it was
                ' before the nudge.
                LKbm.Position = LKpos
            End If

            Using _Usergroup As UserGroup = New UserGroup(Common.ConnectionKey)
                _Usergroup.UpdateUserGroup(UpdateContext, tblUserGroup)
            End Using

            Modified = False
            Return True

        Catch Ex As Exception
            ShowErrorMessage(Ex.Message, "Update Error")
            Return False
        End Try
    End Function

#End Region

#Region "Custom Instance"

    ''' <summary>
    ''' Table of every loaded function, with an Allocated flag per row; it is rebuilt on each
    ''' BuildAvailableFunctionList call.
    ''' </summary>
    Private CurFunctionList As DataTable
    ''' <summary>
    ''' Filtered view over CurFunctionList that feeds the available grid; it shows only rows whose
    ''' Allocated is False.
    ''' </summary>
    Private dvFunctionList As DataView
    Private tblUserGroup As tblUserGroup
    ''' <summary>
    ''' The allocated grid the user last clicked; btnRemove only removes the rows selected in this
    ''' grid, and nothing is removed while it is Nothing.
    ''' </summary>
    Private dgCurrent As UltraGrid

#End Region

#Region "Data Management"

    Private Sub DisplayData()
        ' Modified is cleared after the text is set, because setting the text raises
        ' FormDataChanged.
        txtUserGroupDsc.Text = tblUserGroup.UserGroupDsc.Trim
        BuildAvailableFunctionList()
        Modified = False
    End Sub

    Private Sub BuildAvailableFunctionList()
        'everything that is in core's function list
        'mark off any that are being used
        'remove any from the current that arent available


        CurFunctionList = GetFunctionList()

        ' Because the filter is "Allocated=0", setting a row's Allocated to True makes it
        ' disappear from dgAvailable at once, and setting it back to False brings it back, sorted
        ' by plain name.
        dvFunctionList = New DataView(CurFunctionList, "Allocated=0", "FunctionKeySort", DataViewRowState.CurrentRows)

        dgAvailable.DataSource = dvFunctionList

        ' The unbound Icon column survives rebinding, so it is removed first; otherwise repeated
        ' Populate calls would stack several Icon columns and shift the indexes below.
        If dgAvailable.DisplayLayout.Bands(0).Columns(0).Key = "Icon" Then
            dgAvailable.DisplayLayout.Bands(0).Columns.Remove(0)
        End If
        ' Indexes 0 to 6 follow the column order in GetFunctionList. Only index 1 (FunctionKeyDsc)
        ' stays visible; FunctionKey, FunctionAllow, Allocated, IconName, isTab and
        ' FunctionKeySort are hidden.
        dgAvailable.DisplayLayout.Bands(0).Columns(0).Hidden = True
        dgAvailable.DisplayLayout.Bands(0).Columns(1).Width = 240
        dgAvailable.DisplayLayout.Bands(0).Columns(2).Hidden = True
        dgAvailable.DisplayLayout.Bands(0).Columns(3).Hidden = True
        dgAvailable.DisplayLayout.Bands(0).Columns(4).Hidden = True
        dgAvailable.DisplayLayout.Bands(0).Columns(5).Hidden = True
        dgAvailable.DisplayLayout.Bands(0).Columns(6).Hidden = True

        dgAvailable.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Function Description"

        ' The icon column is added after the bound columns are laid out, so inserting it at
        ' position 0 does not disturb those indexes.
        Dim colIcon As UltraGridColumn = dgAvailable.DisplayLayout.Bands(0).Columns.Insert(0, "Icon")
        colIcon.DataType = GetType(System.Drawing.Bitmap)
        colIcon.Style = ColumnStyle.Image
        dgAvailable.DisplayLayout.Bands(0).Columns("Icon").Header.VisiblePosition = 0
        dgAvailable.DisplayLayout.Bands(0).Columns("Icon").Width = 30

        If tblUserGroup.UserGroup = Guid.Parse("FFFFFFFF-FFFF-FFFF-FFFF-FFFFFFFFFFFF") Then

            'SuperUserGroup should have access to all Functions with READ & WRITE acces
            Dim dsRow As DataRow

            For Each dsRow In CurFunctionList.Rows
                dsRow("Allocated") = True

                Dim tblAllocatedFunction As New tblUserGroupRight With {
                    .Allocated = True
                }
                ' The comparison is made in lower case, so "E" or "e" both give execute access.
                ' Every right built here gets read and write access whatever its type.
                If dsRow("FunctionAllow").tolower = "e" Then
                    tblAllocatedFunction.ExecuteAccess = True
                Else
                    tblAllocatedFunction.ExecuteAccess = False
                End If
                tblAllocatedFunction.FunctionKey = dsRow("FunctionKey")
                tblAllocatedFunction.ReadAccess = True
                tblAllocatedFunction.WriteAccess = True

                'add it to the usercentre component as well
                tblUserGroup.tblUserGroupRights.Add(tblAllocatedFunction)
            Next dsRow

        Else
            ' Every row is cleared first, and then only functions that have a matching right are
            ' set back to Allocated. A right whose key no longer exists in the function list stays
            ' with Allocated False, so UpdateData will mark it deleted.
            Dim dsRow As DataRow
            For Each dsRow In CurFunctionList.Rows
                'mark off any that are already custom setting
                dsRow("Allocated") = False
            Next dsRow
            For Each tblUGSiteAllocate As tblUserGroupRight In tblUserGroup.tblUserGroupRights
                tblUGSiteAllocate.Allocated = False

                Dim strKey As String = tblUGSiteAllocate.FunctionKey

                For Each dsRow In CurFunctionList.Rows

                    If tblUGSiteAllocate.FunctionKey = dsRow("FunctionKey") Then
                        tblUGSiteAllocate.Allocated = True

                        dsRow("Allocated") = True
                        dsRow.EndEdit()
                        Exit For
                    End If
                Next dsRow
            Next tblUGSiteAllocate
        End If

        RefreshAllocatedGrids()

    End Sub

    ''' <summary>
    ''' ToList builds new lists each time, so the grids only reflect changes to tblUserGroupRights
    ''' after this is called again. Rights with ExecuteAccess go to the execute grid in collection
    ''' order; all others go to the read/write grid sorted by FunctionKey.
    ''' </summary>
    Private Sub RefreshAllocatedGrids()

        ' Build a list of ALLOCATED EXECUTE
        Me.bsAllocatedExecute.DataSource = Me.tblUserGroup.tblUserGroupRights.Where(
            Function(tblUserGroupRight) tblUserGroupRight.ExecuteAccess
        ).Select(
            Function(tblUserGroupRight) tblUserGroupRight
        ).ToList

        ' Also build a list of ALLOCATED READ/WRITE
        Me.bsAllocated.DataSource = Me.tblUserGroup.tblUserGroupRights.Where(
            Function(_tblUserGroupRight) _tblUserGroupRight.ExecuteAccess = False
        ).Select(
            Function(_tblUserGroupRight) _tblUserGroupRight
        ).OrderBy(
            Function(_tblUserGroupRight) _tblUserGroupRight.FunctionKey
        ).ToList

    End Sub

    Public Overrides Sub UpdateData()
        'update the grids
        dgAllocated.UpdateData()
        ' Pushing pending grid edits into the bound objects comes before deletions are decided, so
        ' a cell still being edited is not lost.
        dgAllocatedExecute.UpdateData()
        dgAvailable.UpdateData()

        'Update all field changes
        tblUserGroup.UserGroupDsc = txtUserGroupDsc.Text

        'mark for delete any that are in the dataobjects, but no longer in the grid
        Dim blnTryAgain As Boolean = True

        ' After each right is marked deleted, the loop leaves the For Each and starts again. The
        ' collection is therefore never enumerated after it has been changed, and the loop ends
        ' when a full pass finds no live right with Allocated False.
        While blnTryAgain
            blnTryAgain = False

            For Each tblUGSiteAllocate As tblUserGroupRight In tblUserGroup.tblUserGroupRights
                'try again if we find one
                If tblUGSiteAllocate.ChangeTracker.State <> ObjectState.Deleted Then
                    If tblUGSiteAllocate.Allocated = False Then
                        tblUGSiteAllocate.MarkAllAsDeleted

                        'mark that we needto try again, and exit
                        blnTryAgain = True
                        Exit For
                    End If
                End If
            Next
        End While
    End Sub

#End Region

#Region "Allocation"

    Private Sub frmUserGroup_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Clearing the active rows when the form first appears means no grid starts with a
        ' highlighted row.
        dgAvailable.ActiveRow = Nothing
        dgAllocatedExecute.ActiveRow = Nothing
        dgAllocated.ActiveRow = Nothing
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        'store highlighted rows as list
        Dim alstHighligted As List(Of DataRow) = New List(Of DataRow)

        'cycle through available and highlighted
        For i As Integer = 0 To dgAvailable.Selected.Rows.Count - 1
            ' The selected DataRows are saved first, because marking them Allocated removes them
            ' from the filtered view and so from the grid's selection. The marking therefore waits
            ' until every right has been created.
            alstHighligted.Add(dgAvailable.Selected.Rows(i).ListObject.row)
        Next

        For i As Integer = 0 To dgAvailable.Selected.Rows.Count - 1
            Dim dsRow As DataRow
            dsRow = dgAvailable.Selected.Rows(i).ListObject.row

            'add it to the domaincentre bslist
            Dim tblAllocatedFunction As New tblUserGroupRight
            With tblAllocatedFunction
                .FunctionKey = dsRow("FunctionKey")
                .UserGroup = tblUserGroup.UserGroup

                ' A function whose FunctionAllow is "E" becomes an execute-only right; any other
                ' value becomes a read-only right. Write access starts off in both cases.
                If dsRow("FunctionAllow") = "E" Then
                    .ExecuteAccess = True
                    .ReadAccess = False
                    .WriteAccess = False
                Else
                    .ExecuteAccess = False
                    .ReadAccess = True
                    .WriteAccess = False
                End If
                .Allocated = True
            End With

            'add it to the usercentre component as well
            tblUserGroup.tblUserGroupRights.Add(tblAllocatedFunction)
        Next

        'exclude highlighted rows from available list
        For Each dr As DataRow In alstHighligted
            dr.Item("Allocated") = True
        Next

        Modified = True

        dgAllocated.Selected.rows.clear
        dgAllocatedExecute.Selected.rows.clear
        dgAvailable.Selected.rows.clear
        dgAvailable.ActiveRow = Nothing
        dgAllocated.ActiveRow = Nothing
        dgAllocatedExecute.ActiveRow = Nothing
        
        RefreshAllocatedGrids()
    End Sub

    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click
        'check the active grid
        If Not dgCurrent Is Nothing Then

            'remove from the current list
            For i As Integer = 0 To dgCurrent.Selected.Rows.Count - 1
                ' The grid rows are bound to tblUserGroupRight objects, so ListObject is the right
                ' itself. Its function row is put back into the available view by clearing
                ' Allocated.
                Dim tblUGSiteAllocate As tblUserGroupRight = dgCurrent.Selected.Rows(i).ListObject

                'include in available list
                For Each dsRow As DataRow In CurFunctionList.Rows
                    If tblUGSiteAllocate.FunctionKey = dsRow("FunctionKey") Then
                        dsRow("Allocated") = False
                    End If
                Next

                'exclude from the tblUserGroupSite list
                tblUGSiteAllocate.MarkAllAsDeleted()
            Next
            Modified = True

            dgAllocated.Selected.rows.clear
            dgAllocatedExecute.Selected.rows.clear
            dgAvailable.Selected.rows.clear
            dgAvailable.ActiveRow = Nothing
            dgAllocated.ActiveRow = Nothing
            dgAllocatedExecute.ActiveRow = Nothing
        End If

        ' This runs even when no allocated grid has been clicked, which just rebuilds the lists
        ' unchanged.
        RefreshAllocatedGrids()
    End Sub

    Private Sub btnAddAll_Click(sender As Object, e As EventArgs) Handles btnAddAll.Click
        'Add all displaying sites to the Allocated Site list
        'store highlighted rows as list
        Dim alstHighligted As List(Of DataRow) = New List(Of DataRow)

        'cycle through available and highlighted
        For i As Integer = 0 To dgAvailable.Rows.Count - 1
            ' All rows currently shown in dgAvailable, meaning the unallocated ones, are saved
            ' before any are marked Allocated, for the same reason as in btnAdd.
            alstHighligted.Add(dgAvailable.Rows(i).ListObject.row)
        Next

        'cycle through available and highlighted
        For i As Integer = 0 To dgAvailable.Rows.Count - 1
            Dim dsRow As DataRow
            dsRow = dgAvailable.Rows(i).ListObject.row

            'add it to the domaincentre bslist
            Dim tblAllocatedFunction As New tblUserGroupRight
            With tblAllocatedFunction
                .FunctionKey = dsRow("FunctionKey")
                .UserGroup = tblUserGroup.UserGroup

                ' The same rights rule applies as for a single add: "E" gives execute-only,
                ' anything else gives read-only.
                If dsRow("FunctionAllow") = "E" Then
                    .ExecuteAccess = True
                    .ReadAccess = False
                    .WriteAccess = False
                Else
                    .ExecuteAccess = False
                    .ReadAccess = True
                    .WriteAccess = False
                End If
                .Allocated = True
            End With

            'add it to the usercentre component as well
            tblUserGroup.tblUserGroupRights.Add(tblAllocatedFunction)
        Next

        'exclude highlighted rows from available list
        For Each dr As DataRow In alstHighligted
            dr.Item("Allocated") = True
        Next
        Modified = True

        dgAllocated.Selected.rows.clear
        dgAllocatedExecute.Selected.rows.clear
        dgAvailable.Selected.rows.clear
        dgAvailable.ActiveRow = Nothing
        dgAllocated.ActiveRow = Nothing
        dgAllocatedExecute.ActiveRow = Nothing
        
        RefreshAllocatedGrids()
    End Sub

    Private Sub btnRemoveAll_Click(sender As Object, e As EventArgs) Handles btnRemoveAll.Click
        'Remove all displayingsites on the Allocated Site list from the allocated to groups

        'get all the SiteAllocate that are presented on the grid
        Dim alstRows As List(Of tblUserGroupRight) = New List(Of tblUserGroupRight)

        ' Every right in the group is collected first and only marked deleted afterwards, so the
        ' rights collection is not changed while it is being enumerated.
        For Each tblALLGroups As tblUserGroupRight In tblUserGroup.tblUserGroupRights

            'include in available list
            For Each dsRow As DataRow In CurFunctionList.Rows
                If tblALLGroups.FunctionKey = dsRow("FunctionKey") Then
                    dsRow("Allocated") = False
                    Exit For
                End If
            Next
            alstRows.Add(tblALLGroups)
        Next

        'Remove them as well as the samplesite
        For Each tblALLGroups As tblUserGroupRight In alstRows
            ' This uses MarkAsDeleted, whereas single removal and UpdateData use MarkAllAsDeleted.
            tblALLGroups.MarkAsDeleted
        Next

        Modified = True

        dgAllocated.Selected.rows.clear
        dgAllocatedExecute.Selected.rows.clear
        dgAvailable.Selected.rows.clear

        dgAvailable.ActiveRow = Nothing
        dgAllocated.ActiveRow = Nothing
        dgAllocatedExecute.ActiveRow = Nothing

        RefreshAllocatedGrids
    End Sub

#End Region

#Region "Allocated Grids"

    Private Sub dgAllocated_AfterCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) _
    Handles dgAllocated.AfterCellUpdate
        ' Changes to FunctionDsc are ignored because InitializeRow fills that column from the
        ' function list; only real right edits set Modified.
        If e.Cell.Column.Key <> "FunctionDsc" Then Modified = True
    End Sub

    Private Sub dgAllocated_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) _
        Handles dgAllocated.InitializeRow, dgAllocatedExecute.InitializeRow

        ' Shared by both allocated grids. The display text is looked up by FunctionKey; for
        ' example, a right whose key is missing from the list shows "(Please Replace - KEY)".
        Dim _tblUserGroupRight As tblUserGroupRight = e.Row.ListObject
        For Each dsRow As DataRow In CurFunctionList.Rows
            If _tblUserGroupRight.FunctionKey = dsRow("FunctionKey") Then
                e.Row.Cells("FunctionDsc").Value = dsRow("FunctionKeyDsc")
                Exit Sub
            End If
        Next
        e.Row.Cells("FunctionDsc").Value = "(Please Replace - " & _tblUserGroupRight.FunctionKey & ")"
    End Sub

    Private Sub dgAllocated_MouseUp(sender As Object, e As MouseEventArgs) Handles dgAllocated.MouseUp
        ' Clicking one allocated grid clears the other grid's selection, so Remove acts on only
        ' one grid at a time.
        Me.dgAllocatedExecute.Selected.Rows.Clear()
        Me.dgAllocatedExecute.ActiveRow = Nothing
        dgCurrent = Me.dgAllocated
    End Sub

    Private Sub dgAllocatedExecute_BeforeCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeCellUpdateEventArgs) _
    Handles dgAllocatedExecute.BeforeCellUpdate
        ' This grid reacts to BeforeCellUpdate rather than AfterCellUpdate, but it applies the
        ' same FunctionDsc exclusion.
        If e.Cell.Column.Key <> "FunctionDsc" Then Modified = True
    End Sub

    Private Sub dgAllocatedExecute_MouseUp(sender As Object, e As MouseEventArgs) Handles dgAllocatedExecute.MouseUp
        ' Mirrors dgAllocated_MouseUp: it clears the other grid's selection and makes this grid
        ' the target for Remove.
        Me.dgAllocated.Selected.Rows.Clear()
        Me.dgAllocated.ActiveRow = Nothing
        dgCurrent = Me.dgAllocatedExecute
    End Sub

#End Region

#Region "Available Grids"

    Private Sub dgAvailable_InitializeRow(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) _
        Handles dgAvailable.InitializeRow
        Try
            ' The resource name is the icon name with "16" appended, so an IconName of "X" loads
            ' resource "X16". Rows with no icon name, or with an icon that fails to load, are left
            ' without an image.
            If e.Row.ListObject.row("Iconname") <> "" Then
                Dim colImage As System.Drawing.Bitmap
                colImage = My.Resources.ResourceManager.GetObject(e.Row.ListObject("Iconname") & "16")

                e.Row.Cells("Icon").Value = colImage
            End If
        Catch ex As Exception
            'its ok to silently error
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Builds one row per entry in Common.LoadedFunctionList, with the seven columns in the fixed
    ''' order that BuildAvailableFunctionList relies on for its index-based layout.
    ''' </summary>
    Public Function GetFunctionList() As DataTable
        Dim dt As DataTable = New DataTable()
        Dim dcKey As DataColumn = New DataColumn("FunctionKey", System.Type.GetType("System.String"))
        dcKey.DefaultValue = 0
        dt.Columns.Add(dcKey)

        Dim dcDsc As DataColumn = New DataColumn("FunctionKeyDsc", System.Type.GetType("System.String"))
        dcDsc.DefaultValue = ""
        dt.Columns.Add(dcDsc)

        Dim dcAllow As DataColumn = New DataColumn("FunctionAllow", System.Type.GetType("System.String"))
        dcAllow.DefaultValue = ""
        dt.Columns.Add(dcAllow)

        Dim dcAllocated As DataColumn = New DataColumn("Allocated", System.Type.GetType("System.Boolean"))
        dcAllocated.DefaultValue = False
        dt.Columns.Add(dcAllocated)

        Dim dcIconName As DataColumn = New DataColumn("IconName", System.Type.GetType("System.String"))
        dcIconName.DefaultValue = ""
        dt.Columns.Add(dcIconName)

        Dim dctab As DataColumn = New DataColumn("isTab", System.Type.GetType("System.Boolean"))
        dctab.DefaultValue = False
        dt.Columns.Add(dctab)

        Dim dcSort As DataColumn = New DataColumn("FunctionKeySort", System.Type.GetType("System.String"))
        dcSort.DefaultValue = ""
        dt.Columns.Add(dcSort)

        For Each strFunction As String In Common.LoadedFunctionList.Keys
            Dim objFunction As FunctionInfo = Common.LoadedFunctionList(strFunction)

            Dim dr As DataRow = dt.NewRow
            dr("FunctionKey") = strFunction
            If objFunction.isTab Then
                ' Tab functions get an indented description, but FunctionKeySort keeps the plain
                ' name, so the indent does not affect sort order in the available view.
                dr("FunctionKeyDsc") = "   - " & objFunction.Name
            Else
                dr("FunctionKeyDsc") = objFunction.Name
            End If
            dr("FunctionKeySort") = objFunction.Name
            dr("FunctionAllow") = objFunction.AllowType
            dr("IconName") = objFunction.IconName
            dr("isTab") = objFunction.isTab
            ' Rows start as allocated; BuildAvailableFunctionList decides the final flag, clearing
            ' it for ordinary groups and keeping it for the all-F group.
            dr("Allocated") = True
            dt.Rows.Add(dr)
        Next strFunction

        Return dt
    End Function

End Class
