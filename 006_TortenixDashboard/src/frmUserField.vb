' Provides a tree grid for editing user-defined tabs and their fields. Tab rows sit in band 0 and
' field rows in band 1. Display binds the caller's tab list and makes sure a permanent
' "(MainForm)" tab exists. The toolbar, grid events and the field edit dialog then change that
' same list in memory. The Modified property shows or hides the Save tools, and every save path
' commits grid edits and sends the whole list to UserField.UpdateUserTabs. Fields move between
' tabs by drag and drop: MouseDown arms Dragging, MouseMove starts the drag, DragOver highlights
' the target tab, and DragDrop re-parents the field and clears the highlight.
Imports Tortenix.CoreV4
Imports Tortenix.DataProxy
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid
Imports System.ComponentModel

''' <summary>
''' Form that edits the tabs and fields of one function; Display must be called before use, because
''' it stores the context and the list that every later save relies on.
''' </summary>
Public Class frmUserField


#Region " Raise Events "
    ''' <summary>
    ''' Raised by each of the three toolbar save tools and by a Yes answer when closing, so the
    ''' owner can reload its layout.
    ''' </summary>
    Public Event UpdateForm()
#End Region

#Region " Form Properties "
    ''' <summary>
    ''' Owner form passed to Display and used as the owner when this form is shown.
    ''' </summary>
    Private m_UserForm As Form
    ''' <summary>
    ''' Set only when a left press lands on a field row, and cleared on MouseUp or after a drop;
    ''' MouseMove starts a drag only while it is True.
    ''' </summary>
    Private Dragging As Boolean
    ''' <summary>
    ''' Tab row currently highlighted as a drop target, or Nothing; each path that clears it first
    ''' restores StdBackColor.
    ''' </summary>
    Private PrevRow As UltraGridRow
    ''' <summary>
    ''' Row back colour captured in InitializeLayout and used to undo the Bisque drop highlight.
    ''' </summary>
    Private StdBackColor As Color
    ''' <summary>
    ''' Setting this is the single place that keeps the Save and SaveandClose tools in step with
    ''' unsaved changes; False hides both and True shows both.
    ''' </summary>
    Private Property Modified() As Boolean
        Get
            Return m_Modified
        End Get
        Set(ByVal Value As Boolean)

            m_Modified = Value
            Select Case m_Modified
                Case False
                    'Hide the save and close options
                    tbManager.Tools("Save").SharedProps.Visible = False
                    tbManager.Tools("SaveandClose").SharedProps.Visible = False
                Case True
                    'Show the save and close options
                    tbManager.Tools("Save").SharedProps.Visible = True
                    tbManager.Tools("SaveandClose").SharedProps.Visible = True
            End Select

        End Set
    End Property
    Private m_Modified As Boolean
    ''' <summary>
    ''' The caller's list, bound to the grid and passed whole to UpdateUserTabs on every save, so
    ''' edits made here change the caller's objects directly.
    ''' </summary>
    Private m_tblUserTabList As BindingList(Of tblUserTab)
    Private m_UpdateContext As UpdateContext
    ''' <summary>
    ''' When False, archived tabs and fields are hidden by InitializeRow and by the Archive tool;
    ''' the Archive tool flips it.
    ''' </summary>
    Private ShowArchive As Boolean = False
    ''' <summary>
    ''' Set again on every grid KeyDown and read by KeyPress to block non-digit characters in the
    ''' position and size columns.
    ''' </summary>
    Private NumberEntered As Boolean = True
#End Region


    ''' <summary>
    ''' Binds the list, guarantees one non-deleted "(MainForm)" tab marked permanent, activates the
    ''' top row, sets the tool state and shows the form modeless and owned by UserForm.
    ''' </summary>
    Public Sub Display(ByVal UpdateContext As UpdateContext, ByVal UserForm As Form, ByVal tblUserTabList As BindingList(Of tblUserTab))
        
        'Store Parameters
        Me.m_UpdateContext = UpdateContext
        Me.m_UserForm = UserForm
        Me.m_tblUserTabList = tblUserTabList

        'Display the current sub tabs
        Me.bsUserFields.DataSource = m_tblUserTabList
        Me.dgUserFields.DataSource = bsUserFields
        ' Passing True expands every level, so field rows show under their tabs from the start.
        Me.dgUserFields.Rows.ExpandAll(True)


        'Check for main form tab and add if not present
        If Not (From tblUserTab As tblUserTab In tblUserTabList Where tblUserTab.TabKey = "(MainForm)" AndAlso Not tblUserTab.ChangeTracker.State = ObjectState.Deleted Select tblUserTab).Any Then
            Dim tblNewTab As New tblUserTab
            tblNewTab.UserTab = Guid.NewGuid
            tblNewTab.FunctionKey = UpdateContext.FunctionKey
            tblNewTab.TabKey = "(MainForm)"
            tblNewTab.Label = "(MainForm)"
            tblNewTab.PerminantDesignerTab = True
            ' Change tracking starts before the tab is added, so the new tab is recorded as added
            ' and is saved with the list.
            tblNewTab.StartTrackingAll
            tblUserTabList.Add(tblNewTab)
        Else
            'Ensure (MainFOrm) tab is set to perminant
            Dim tblTab As tblUserTab = (From tblUserTab In tblUserTabList Where tblUserTab.TabKey = "(MainForm)" AndAlso Not tblUserTab.ChangeTracker.State = ObjectState.Deleted Select tblUserTab).FirstOrDefault
            tblTab.PerminantDesignerTab = True
        End If

        'Select the top row as the default
        Me.dgUserFields.ActiveRow = Me.dgUserFields.Rows(0)

        ' Count includes deleted tabs; for example, an empty list that just received "(MainForm)"
        ' has a count of 1, so NewTab is hidden, while any second entry shows it.
        If 1 = tblUserTabList.Count Then
            tbManager.Tools("NewTab").SharedProps.Visible = False
        Else
            tbManager.Tools("NewTab").SharedProps.Visible = True
        End If

        'Show the module
        Modified = False
        MyBase.Show(UserForm)

    End Sub

#Region " Toolbar Activations "

    ''' <summary>
    ''' Dispatches ribbon tools after the shared menu handler has had the first chance at each key.
    ''' </summary>
    Private Sub tbManager_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick

        'Check for common ribbon menu options
        If RibbonExtender.ProcessStandardmenu(e.Tool.Key) Then Exit Sub

        Select Case e.Tool.Key
            Case "Save"
                'Save changes and reload layout
                Me.dgUserFields.UpdateData()
                RaiseEvent UpdateForm()
                Using objBAL As New UserField(CoreV4.Common.ConnectionKey)
                    objBAL.UpdateUserTabs(m_UpdateContext, m_tblUserTabList)
                End Using
                Modified = False
            Case "SaveandClose"
                'Save changes and reload layout
                Me.dgUserFields.UpdateData()
                RaiseEvent UpdateForm()
                Using objBAL As New UserField(CoreV4.Common.ConnectionKey)
                    objBAL.UpdateUserTabs(m_UpdateContext, m_tblUserTabList)
                End Using
                Modified = False
                Me.Close()
            Case "UpdateForm"
                'Save changes and reload layout
                Me.dgUserFields.UpdateData()
                RaiseEvent UpdateForm()
                Using objBAL As New UserField(CoreV4.Common.ConnectionKey)
                    objBAL.UpdateUserTabs(m_UpdateContext, m_tblUserTabList)
                End Using
                Modified = False
            ' Does nothing unless the active row is a field row; the dialog edits that field
            ' within its own tab and marks this form modified through UserFieldModified.
            Case "EditField"
                If dgUserFields.ActiveRow.Band.Key = "tblUserFields" Then
                    Dim tblUserField As tblUserField = dgUserFields.ActiveRow.ListObject
                    Dim tblUserTab As tblUserTab = tblUserField.tblUserTab
                    Dim Alert As New frmUserFieldEdit
                    AddHandler Alert.UserFieldModified, AddressOf FormDataChanged
                    Alert.Display(frmUserFieldEdit.DisplayMode.EditUserField, tblUserTab, tblUserField)
                    Alert.ShowDialog()
                End If
            Case "NewField"
                'Determine tab Id
                Dim tblUserTab As tblUserTab
                Dim intTabKey As Integer
                Select Case dgUserFields.ActiveRow.Band.Key
                    Case "tblUserTab"
                        tblUserTab = dgUserFields.ActiveRow.ListObject
                    Case Else
                        Dim tblUserField As tblUserField = dgUserFields.ActiveRow.ListObject
                        tblUserTab = tblUserField.tblUserTab
                End Select
                'find next vertial list vacancy
                intTabKey = 100
                For Each tblUserField As tblUserField In tblUserTab.tblUserFields
                    If CShort(tblUserField.PositionTop + tblUserField.Height) + 5 > intTabKey Then
                        intTabKey = CShort(tblUserField.PositionTop + tblUserField.Height) + 5
                    End If
                Next
                Dim tblNewField As tblUserField
                Using objUserField As New UserField(CoreV4.Common.ConnectionKey)
                    tblNewField = objUserField.GetNewUserField(m_UpdateContext.FunctionKey, tblUserTab.UserTab)
                End Using
                tblNewField.PositionTop = intTabKey
                ' Tracking starts only after PositionTop is set; the field is passed to the dialog
                ' in NewUserField mode.
                tblNewField.StartTrackingAll()
                Dim Alert As New frmUserFieldEdit
                AddHandler Alert.UserFieldModified, AddressOf FormDataChanged
                Alert.Display(frmUserFieldEdit.DisplayMode.NewUserField, tblUserTab, tblNewField)
                Alert.ShowDialog()
            Case "NewTab"
                Using objUserField As New UserField(CoreV4.Common.ConnectionKey)
                    Dim tbluserTab As tblUserTab = objUserField.GetNewUserTab(m_tblUserTabList, m_UpdateContext.FunctionKey, False)
                End Using

                Me.dgUserFields.Rows.ExpandAll(True)

                ' Makes the first tab row of band 0 active, which is the top tab rather than
                ' necessarily the one just created.
                For Each dgUserTab As UltraGridRow In Me.dgUserFields.DisplayLayout.Bands(0).GetRowEnumerator(GridRowType.DataRow)
                    If TypeOf dgUserTab.ListObject Is tblUserTab Then
                        Me.dgUserFields.ActiveRow = dgUserTab
                        Exit For
                    End If
                Next
                Me.Modified = True

            ' Tabs that still hold fields are refused; otherwise the tab or field is marked
            ' deleted and stays in its collection until saved.
            Case "Remove"
                Try
                    Select Case dgUserFields.ActiveRow.Band.Key
                        Case "tblUserTab"
                            ' Count covers every entry the tab's field collection holds.
                            Dim tblUserTab As tblUserTab = dgUserFields.ActiveRow.ListObject
                            If Not tblUserTab.tblUserFields.Count = 0 Then
                                CoreFunctions.ShowErrorMessage("Cannot delete tab as it contains fields", "Delete Tab")
                                Exit Sub
                            End If
                            tblUserTab.MarkAsDeleted()
                            dgUserFields.ActiveRow.Hidden = True
                        Case Else
                            Dim tblUserField As tblUserField = dgUserFields.ActiveRow.ListObject
                            tblUserField.MarkAsDeleted()
                    End Select
                    ' Re-runs InitializeRow on the row and its descendants so that its visibility
                    ' and icon reflect the new state.
                    dgUserFields.ActiveRow.Refresh(RefreshRow.FireInitializeRow, True)
                Catch ex As Exception
                End Try
                ' Runs after the Try block, so the form counts as modified even when the steps
                ' above threw.
                Me.Modified = True

            ' Flips ShowArchive, swaps the tool's image and caption, and then recomputes the
            ' Hidden state of every tab and field row.
            Case "Archive"
                If Not ShowArchive Then
                    Me.tbManager.Tools("Archive").SharedProps.AppearancesLarge.Appearance.Image = My.Resources.HideArchive32
                    Me.tbManager.Tools("Archive").SharedProps.Caption = "Hide Archive"
                    ShowArchive = True
                Else
                    Me.tbManager.Tools("Archive").SharedProps.AppearancesLarge.Appearance.Image = My.Resources.ShowArchive32
                    Me.tbManager.Tools("Archive").SharedProps.Caption = "Show Archive"
                    ShowArchive = False
                End If

                ' Tabs marked deleted stay hidden whatever ShowArchive is; archived tabs are
                ' hidden only while the archive is not shown.
                For Each dgUserTab As UltraGridRow In Me.dgUserFields.DisplayLayout.Bands(0).GetRowEnumerator(GridRowType.DataRow)
                    Dim tblUserTab As tblUserTab = dgUserTab.ListObject
                    If tblUserTab.ChangeTracker.State = ObjectState.Deleted Or (Not ShowArchive And tblUserTab.Archive) Then
                        dgUserTab.Hidden = True
                    Else
                        dgUserTab.Hidden = False
                    End If
                Next
                ' Band 1 enumerates field rows under all tabs, and only the Archive flag decides
                ' whether each is visible.
                For Each dgUserField As UltraGridRow In Me.dgUserFields.DisplayLayout.Bands(1).GetRowEnumerator(GridRowType.DataRow)
                    Dim tblUserField As tblUserField = dgUserField.ListObject
                    If Not ShowArchive And tblUserField.Archive Then
                        dgUserField.Hidden = True
                    Else
                        dgUserField.Hidden = False
                    End If
                Next

        End Select
    End Sub

    ''' <summary>
    ''' Handler for the edit dialog's UserFieldModified event.
    ''' </summary>
    Private Sub FormDataChanged()
        Modified = True
    End Sub
#End Region


    ''' <summary>
    ''' Any committed cell edit marks the form modified, and an Archive change refreshes the row so
    ''' InitializeRow hides it at once while archived rows are not shown.
    ''' </summary>
    Private Sub dgUserFields_AfterCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles dgUserFields.AfterCellUpdate
        If e.Cell.Column.Key = "Archive" Then
            If Not ShowArchive Then
                e.Cell.Row.Refresh(RefreshRow.FireInitializeRow, True)
            End If
        End If
        Me.Modified = True
    End Sub

    ''' <summary>
    ''' Removes the target highlight when a drag leaves the grid without dropping.
    ''' </summary>
    Private Sub dgUserFields_DragLeave(sender As Object, e As System.EventArgs) Handles dgUserFields.DragLeave
        If Not PrevRow Is Nothing Then
            PrevRow.Appearance.BackColor = StdBackColor
            PrevRow = Nothing
        End If
    End Sub


    ''' <summary>
    ''' Enables dropping, wires the drag and mouse handlers that have no Handles clause, and records
    ''' the normal row colour used to undo highlights.
    ''' </summary>
    Private Sub dguserfields_initializelayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dgUserFields.InitializeLayout
        Me.dgUserFields.AllowDrop = True
        AddHandler dgUserFields.DragDrop, AddressOf Me.dgUserFields_DragDrop
        AddHandler dgUserFields.DragEnter, AddressOf Me.dgUserFields_DragEnter
        AddHandler dgUserFields.MouseDown, AddressOf Me.dgUserFields_MouseDown
        AddHandler dgUserFields.MouseMove, AddressOf Me.dgUserFields_MouseMove
        AddHandler dgUserFields.MouseUp, AddressOf Me.dgUserFields_MouseUp
        StdBackColor = Me.dgUserFields.DisplayLayout.Override.RowAppearance.BackColor
    End Sub

    ''' <summary>
    ''' Runs only when unsaved changes exist; No closes without saving.
    ''' </summary>
    Private Sub frmUserField_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Modified Then
            ' The prompt offers Yes, No and Cancel. Only Yes saves; Cancel keeps the form
            ' open.
            Me.ProcessTabKey(True)
            Dim rsp = CoreFunctions.Prompt("Save Changes", "Save Changes", MessageBoxButtons.YesNoCancel)
            Select Case rsp
                Case DialogResult.Yes
                    Me.dgUserFields.UpdateData()
                    Using objBAL As New UserField(CoreV4.Common.ConnectionKey)
                        objBAL.UpdateUserTabs(m_UpdateContext, m_tblUserTabList)
                    End Using
                    ' Unlike the toolbar tools, the save happens before UpdateForm is raised here.
                    RaiseEvent UpdateForm()
                Case DialogResult.Cancel
                    e.Cancel = True
            End Select
        End If
    End Sub

#Region " Private Sub ugArchiveTab "

    ''' <summary>
    ''' Arms a drag only for a left press whose hit element has a row as its own context in the
    ''' field band, and commits pending edits so the field's values are current before it moves.
    ''' </summary>
    Public Sub dgUserFields_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Get the row at the mouse position.
            Dim point As New Point(e.X, e.Y)
            Dim el As UIElement = dgUserFields.DisplayLayout.UIElement.ElementFromPoint(point)
            If el IsNot Nothing Then
                Select Case el.GetContext.GetType
                    Case GetType(UltraGridRow)
                        Dim row As UltraGridRow = el.GetContext(GetType(UltraGridRow))
                        If row.Band.Key = "tblUserFields" Then
                            Me.Dragging = True
                            Me.dgUserFields.UpdateData()
                        End If
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' The drag carries the active row, and DragDrop later reads the field from the active row
    ''' rather than from the drag data.
    ''' </summary>
    Public Sub dgUserFields_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        ' Only proceed if we are dragging a field, the left mouse
        ' button is down, and there is at least one row selected.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If Me.Dragging = True AndAlso Me.dgUserFields.Selected.Rows.Count > 0 Then
                ' Start a drag-and-drop operation with the active row.
                dgUserFields.DoDragDrop(dgUserFields.ActiveRow, DragDropEffects.Move)
            End If
        End If
    End Sub

    Public Sub dgUserFields_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Stop dragging.
        Dragging = False
    End Sub


    ''' <summary>
    ''' Hit-tests the pointer in client coordinates and allows a Move only over a tab row other than
    ''' the dragged field's current tab. That tab is found through ActiveRow.ParentRow, so the
    ''' active row is expected to be a field row.
    ''' </summary>
    Private Sub dgUserFields_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles dgUserFields.DragOver

        Dim point As Point = Me.dgUserFields.PointToClient(New Point(e.X, e.Y))
        Dim el As UIElement = Me.dgUserFields.DisplayLayout.UIElement.ElementFromPoint(point)

        Dim row As UltraGridRow = Nothing

        Try
            ' GetContext can throw when the element is Nothing; row then stays Nothing and nothing
            ' is highlighted.
            row = CType(el.GetContext(GetType(UltraGridRow)), UltraGridRow)
        Catch ex As Exception
        End Try

        If Not row Is Nothing Then
            If row.Band.Key = "tblUserTab" Then
                If e.Data.GetDataPresent(GetType(UltraGridRow)) AndAlso CType(Me.dgUserFields.ActiveRow.ParentRow.ListObject, tblUserTab).UserTab <> CType(row.ListObject, tblUserTab).UserTab Then
                    e.Effect = DragDropEffects.Move
                    ' Repaints only when the target changes: the new tab turns Bisque, the old one
                    ' reverts, and PrevRow tracks the new tab.
                    If row.Equals(PrevRow) = False Then
                        Try
                            row.Appearance.BackColor = Drawing.Color.Bisque
                            If Not PrevRow Is Nothing Then
                                PrevRow.Appearance.BackColor = StdBackColor
                                PrevRow = Nothing
                            End If

                            PrevRow = row
                        Catch ex As Exception
                            PrevRow.Appearance.BackColor = StdBackColor
                            PrevRow = Nothing
                        End Try
                    End If
                Else
                    ' Over the dragged field's own tab, or when the data holds no grid row, the
                    ' highlight is cleared.
                    If Not PrevRow Is Nothing Then
                        PrevRow.Appearance.BackColor = StdBackColor
                        PrevRow = Nothing
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Re-parents the dragged field and then always clears Dragging and the highlight, whether or
    ''' not a move happened.
    ''' </summary>
    Public Sub dgUserFields_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs)
        ' The drag-and-drop operation succeeded. Move the dragged field
        ' to the selected tab.

        If e.Effect = DragDropEffects.Move Then
            Dim point As Point = Me.dgUserFields.PointToClient(New Point(e.X, e.Y))
            Dim el As UIElement = Me.dgUserFields.DisplayLayout.UIElement.ElementFromPoint(point)

            Dim row As UltraGridRow = Nothing

            Try
                row = el.GetContext(GetType(UltraGridRow))
                ' Dropping onto a field row targets the tab that owns that field.
                If TypeOf row.ListObject Is tblUserField Then
                    row = row.ParentRow
                End If
                Dim tblUserField As tblUserField = Me.dgUserFields.ActiveRow.ListObject
                ' The field is removed from its old tab's collection and added to the new tab's
                ' collection, and its UserTab key is set to the new tab's key so the parent link
                ' and the key agree.
                tblUserField.tblUserTab.tblUserFields.Remove(tblUserField)
                CType(row.ListObject, tblUserTab).tblUserFields.Add(tblUserField)
                tblUserField.UserTab = CType(row.ListObject, tblUserTab).UserTab
                row.Refresh(RefreshRow.FireInitializeRow, True)
                Me.Modified = True

            Catch ex As Exception
                ' Any failure, such as dropping where no row is found, is reported to the user
                ' instead of leaving the drag half done.
                CoreFunctions.ShowErrorMessage(ex.Message, "Drag Drop")
            End Try

        End If

        ' Stop dragging.
        Dragging = False

        ' Remove the tab highlight.
        If Not PrevRow Is Nothing Then
            PrevRow.Appearance.BackColor = StdBackColor
            PrevRow = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Accepts only data that holds a grid row dropped on an UltraGrid; everything else shows no
    ''' drop effect.
    ''' </summary>
    Public Sub dgUserFields_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        ' Make sure that the drag-and-drop operation contains grid rows.
        '    Select the drop effect.
        If TypeOf sender Is UltraGrid AndAlso e.Data.GetDataPresent(GetType(UltraGridRow)) Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

#End Region

#Region " Form Code "

#Region " Form Load "

    ''' <summary>
    ''' InitializeComponent must run first, because the ribbon it creates is configured right after.
    ''' </summary>
    Public Sub New()
        ' Initialise Form
        Me.InitializeComponent()

        'Set Ribbon Stuff
        Me.tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.LogoMenu
    End Sub

    Protected Overrides Sub SetFunctionKey()
        ' Sets the form's own function key; the key used for saving and for new tabs and fields
        ' comes from UpdateContext instead.
        m_FunctionKey = "UserFields"
    End Sub

    Private Sub frmUserField_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.InitialiseFunction()
        ' Registers the form in the shared open-forms list; frm_Closing removes it again.
        Common.OpenForms.Add(Me)
        'Apply Product Icon
        If Not Common.Product Is Nothing Then Me.Icon = StyleManager.Icon
    End Sub

    Private Sub frm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Common.OpenForms.Remove(Me)
        ' Takes the form out of the shared list on the Closing event and then forces a collection.
        GC.Collect()
    End Sub


#End Region

    Private Sub InitialiseFunction()

    End Sub


#Region " Form Validation "

    ''' <summary>
    ''' Runs for every bound or refreshed row. It only ever hides rows, never shows them; the
    ''' Archive tool is what makes hidden rows visible again. Permanent tabs that stay visible get
    ''' the key icon in their Icon cell.
    ''' </summary>
    Private Sub dgUserFields_InitializeRow(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles dgUserFields.InitializeRow
        Select Case e.Row.Band.Key
            Case "tblUserTab"
                Dim tblUserTab As tblUserTab = e.Row.ListObject
                If tblUserTab.ChangeTracker.State = ObjectState.Deleted Or (Not ShowArchive And tblUserTab.Archive) Then
                    e.Row.Hidden = True
                Else
                    If tblUserTab.PerminantDesignerTab Then e.Row.Cells("Icon").Value = My.Resources.RegisterKey16
                End If
                Exit Sub
            Case Else
                Dim tblUserField As tblUserField = e.Row.ListObject
                If Not ShowArchive And tblUserField.Archive Then
                    e.Row.Hidden = True
                End If

                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Clicks on the Archive and MultiLine columns mark the form modified on the click itself, not
    ''' only once the cell update is committed.
    ''' </summary>
    Private Sub dgUserFields_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles dgUserFields.ClickCell
        Select Case e.Cell.Column.Key
            Case "Archive", "MultiLine"
                Me.Modified = True
                Exit Sub
            Case Else
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Remove is enabled only for newly added, non-permanent tabs and for newly added fields.
    ''' Existing fields also get their DataType cell disabled, and nothing here enables it again.
    ''' </summary>
    Private Sub dgUserFields_AfterRowActivate(sender As Object, e As System.EventArgs) Handles dgUserFields.AfterRowActivate
        Select Case Me.dgUserFields.ActiveRow.Band.Key
            Case "tblUserTab"
                Dim tblUserTab As tblUserTab = Me.dgUserFields.ActiveRow.ListObject
                If tblUserTab.PerminantDesignerTab Then
                    Me.tbManager.Tools("Remove").SharedProps.Enabled = False
                Else
                    If tblUserTab.ChangeTracker.State = ObjectState.Added Then
                        Me.tbManager.Tools("Remove").SharedProps.Enabled = True
                    Else
                        Me.tbManager.Tools("Remove").SharedProps.Enabled = False
                    End If
                End If
            Case Else
                Dim tblUserField As tblUserField = Me.dgUserFields.ActiveRow.ListObject
                If tblUserField.ChangeTracker.State = ObjectState.Added Then
                    Me.tbManager.Tools("Remove").SharedProps.Enabled = True
                Else
                    Me.tbManager.Tools("Remove").SharedProps.Enabled = False
                    'lock out fields that are defined by the developer
                    Me.dgUserFields.ActiveRow.Cells("DataType").Activation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Blocks editing any cell of a permanent tab such as "(MainForm)"; the check reads the grid's
    ''' active row rather than e.Cell.Row.
    ''' </summary>
    Private Sub dgUserFields_BeforeCellActivate(sender As Object, e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles dgUserFields.BeforeCellActivate
        Select Case e.Cell.Band.Key
            Case "tblUserTab"
                Dim tblUserTab As tblUserTab = Me.dgUserFields.ActiveRow.ListObject
                If tblUserTab.PerminantDesignerTab Then e.Cancel = True
                Exit Sub
            Case Else
                Exit Sub
        End Select
    End Sub


    ''' <summary>
    ''' In the four position and size columns, only digits and Backspace are allowed. 48 to 57 are
    ''' Keys.D0 to Keys.D9 and 96 to 105 are Keys.NumPad0 to Keys.NumPad9. For example, Keys.A (65)
    ''' sets NumberEntered to False, and KeyPress then drops the character.
    ''' </summary>
    Private Sub dgUserFields_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles dgUserFields.KeyDown
        Dim Grid As UltraGrid = sender
        Dim Cell As UltraGridCell = Grid.ActiveCell
        Dim Column As UltraGridColumn = Cell?.Column

        NumberEntered = True
        ' With no active cell the flag stays True, so KeyPress lets every character through.
        If Cell Is Nothing Then Exit Sub

        Select Case Column.Key
            Case "PositionTop", "PositionLeft", "Width", "Height"
                Select Case CInt(e.KeyCode)
                    Case 48 To 57
                    Case 96 To 105
                    Case Else
                        If Not e.KeyCode = Keys.Back Then
                            NumberEntered = False
                        End If
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Marking the event handled keeps the grid from inserting the character that KeyDown rejected.
    ''' </summary>
    Private Sub dgUserFields_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles dgUserFields.KeyPress
        If Not NumberEntered Then
            e.Handled = True
        End If
    End Sub

#End Region

#End Region

End Class
