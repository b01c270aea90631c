' A user control for editing the ordered list of techniques attached to one report discipline,
' shown in a grid bound to that discipline's technique collection. BuildRibbon stores the ribbon
' tab that Display and RefreshToolBar later read, so it has to run first. Ribbon clicks (add,
' remove, up, down) and grid drag-and-drop both change the list, then rewrite every row's Position
' from 1 upward in grid order through RenumberPositions. Each change, including any cell edit,
' raises Modified so the host knows the discipline is dirty.
Imports Tortenix.DataObject.Models
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.CoreV4
Imports Infragistics.Win.UltraWinGrid

Public Class TortenixReportDisciplineTechnique

#Region "Events"
    ''' <summary>
    ''' Raised after an add, remove, move, drop or cell edit, with no detail of what changed.
    ''' </summary>
    Public Event Modified(ByVal sender As Object, ByVal e As EventArgs)
#End Region

#Region "Public Functions"
    ''' <summary>
    ''' When rows exist, activating row 0 fires AfterRowActivate, which sets the tool states through
    ''' RefreshToolBar; with no rows nothing activates, so the tools are disabled directly.
    ''' </summary>
    Public Sub Display(FunctionKey As String, tblReportDiscipline As tblReportDiscipline)
        m_tblReportDiscipline = tblReportDiscipline
        m_FunctionKey = FunctionKey

        bsReportTechnique.DataSource = m_tblReportDiscipline.tblReportDisciplineTechniques
        ' Tie to the new data
        dgDisciplineTechnique.DataSource = bsReportTechnique.DataSource

        ' Check that there are some rows before attempting to activate
        If dgDisciplineTechnique.Rows.Count <> 0 Then
            dgDisciplineTechnique.Rows(0).Activate()
        Else
            ' Reset the buttons to disabled
            m_RibbonTab.Ribbon.ToolbarsManager.Tools("ReportDisciplineTechnique_RemoveTechnique").SharedProps.Enabled = False
            m_RibbonTab.Ribbon.ToolbarsManager.Tools("ReportDisciplineTechnique_Up").SharedProps.Enabled = False
            m_RibbonTab.Ribbon.ToolbarsManager.Tools("ReportDisciplineTechnique_Down").SharedProps.Enabled = False
        End If
    End Sub

    Public Sub New()
        ' This call is required by the Visual Studio Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Dock = DockStyle.Fill

        ' Fills the technique drop-down that the new-technique action later takes its default
        ' technique from.
        ComboLookup.LookupReportTechnique(cbxTechnique)

        ' The drop-down is sized to the grid's ReportTechnique column so the list lines up with
        ' the cell, and its description column is kept 2 narrower than that.
        cbxTechnique.DropDownWidth = Me.dgDisciplineTechnique.DisplayLayout.Bands(0).Columns("ReportTechnique").Width
        cbxTechnique.DisplayLayout.Bands(0).Columns("TechniqueDsc").Width = Me.dgDisciplineTechnique.DisplayLayout.Bands(0).Columns("ReportTechnique").Width - 2

    End Sub

    ''' <summary>
    ''' The prefix passed here matches the tool keys that RibbonToolClick checks.
    ''' </summary>
    Public Sub BuildRibbon(RibbonTab As RibbonTab)
        m_RibbonTab = RibbonTab
        ' Merge the toolbar ribbon into the existing ribbon
        CoreFunctions.MergeRibbon("ReportDisciplineTechnique_", RibbonTab, tbMain, 0)
    End Sub

    ''' <summary>
    ''' Returns True only for this control's own tool keys, so the caller knows the click was
    ''' consumed.
    ''' </summary>
    Public Function RibbonToolClick(e As ToolClickEventArgs) As Boolean
        Select Case e.Tool.Key
            Case "ReportDisciplineTechnique_NewTechnique"
                Dim New_tblReportDisciplineTechnique As New tblReportDisciplineTechnique

                Try
                    ' The new technique defaults to the first entry in the lookup; with an empty
                    ' lookup this access throws, the user is told, and nothing is added.
                    New_tblReportDisciplineTechnique.ReportTechnique = CType(Me.cbxTechnique.Rows(0).ListObject, Tortenix.DataObject.dtoReportTechniqueLookup).ID.Value
                Catch ex As Exception
                    CoreFunctions.ShowMessage("Please add a technique to Ensemble before attempting to add one to a discipline.", "No Techniques found")
                    Return False ' Click not handled
                End Try

                'Use Position + 1 as Max Technique Position can be high when rows deleted
                If m_tblReportDiscipline.tblReportDisciplineTechniques.Count = 0 Then
                    New_tblReportDisciplineTechnique.Position = 1
                Else
                    ' For example, existing positions 1, 2 and 3 give the new technique position
                    ' 4, placing it last.
                    New_tblReportDisciplineTechnique.Position = (From O In m_tblReportDiscipline.tblReportDisciplineTechniques Select O.Position).Max + 1 ' Put at the bottom
                End If

                ' No row is activated here, so the toolbar state is not refreshed by this action.
                m_tblReportDiscipline.tblReportDisciplineTechniques.Add(New_tblReportDisciplineTechnique)


                RaiseEvent Modified(Me, New EventArgs)

                Return True ' Click handled
            Case "ReportDisciplineTechnique_RemoveTechnique"
                If Not dgDisciplineTechnique.ActiveRow Is Nothing Then
                    ' The bound object is marked deleted rather than removed from the collection,
                    ' and RenumberPositions then renumbers whatever rows the grid holds.
                    Dim changedDisciplineTechnique As tblReportDisciplineTechnique = CType(Me.dgDisciplineTechnique.ActiveRow.ListObject, tblReportDisciplineTechnique)
                    changedDisciplineTechnique.MarkAllAsDeleted()

                    ' Move the positions down and at the end
                    RenumberPositions()

                    RaiseEvent Modified(Me, New EventArgs)
                End If
                ' Returns True even with no active row, because the key belongs to this control.
                Return True ' Click handled

            Case "ReportDisciplineTechnique_Up"
                ' Move the active row to the position above
                Dim CurrentRow As UltraGridRow = Me.dgDisciplineTechnique.ActiveRow
                If Not CurrentRow Is Nothing Then
                    Dim PreviousRow As UltraGridRow = CurrentRow.GetSibling(SiblingRow.Previous)
                    If Not PreviousRow Is Nothing Then
                        ' Moving the active row to the index of the row above swaps them; for
                        ' example, index 2 goes to 1, and renumbering then gives it Position 2.
                        Me.dgDisciplineTechnique.Rows.Move(CurrentRow, PreviousRow.Index)
                        ' Move the positions
                        RenumberPositions()
                        ' Enable/Disable buttons
                        RefreshToolBar()
                        RaiseEvent Modified(Me, New EventArgs)
                    End If
                End If
                Return True ' Click handled

            Case "ReportDisciplineTechnique_Down"
                ' Move the active row to the position below
                Dim CurrentRow As UltraGridRow = Me.dgDisciplineTechnique.ActiveRow
                If Not CurrentRow Is Nothing Then
                    ' Here PreviousRow holds the next sibling, so moving to its index pushes the
                    ' active row one place down, and the last row has no sibling and stays put.
                    Dim PreviousRow As UltraGridRow = CurrentRow.GetSibling(SiblingRow.Next)
                    If Not PreviousRow Is Nothing Then
                        Me.dgDisciplineTechnique.Rows.Move(CurrentRow, PreviousRow.Index)
                        ' Move the positions
                        RenumberPositions()
                        ' Enable/Disable buttons
                        RefreshToolBar()
                        RaiseEvent Modified(Me, New EventArgs)
                    End If
                End If
                Return True ' Click handled

            Case Else
                Return False ' Click not handled
        End Select
    End Function

    ''' <summary>
    ''' Commits a cell still in edit to its bound object, so anyone reading the collection sees the
    ''' typed value.
    ''' </summary>
    Public Sub UpdateData()
        ' Force the datagrid to update
        Me.dgDisciplineTechnique.UpdateData()
    End Sub
#End Region

#Region "Private Functions"
    ''' <summary>
    ''' Walks the grid rows in display order and assigns 1, 2, 3 and so on, so Position always
    ''' follows what the user sees; for example, after dragging the third of three rows to the top
    ''' it gets 1 and the others 2 and 3.
    ''' </summary>
    Private Sub RenumberPositions()
        Dim i As Integer = 1
        Dim rEnumerator As RowEnumerator = Me.dgDisciplineTechnique.Rows.GetEnumerator()
        While (rEnumerator.MoveNext())
            CType(CType(rEnumerator.Current, UltraGridRow).ListObject, tblReportDisciplineTechnique).Position = i
            i = i + 1
        End While
    End Sub

    ''' <summary>
    ''' Any cell edit counts as a change to the discipline.
    ''' </summary>
    Private Sub dgDisciplineTechnique_AfterCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles dgDisciplineTechnique.AfterCellUpdate
        RaiseEvent Modified(Me, New EventArgs)
    End Sub

    Private Sub dgDisciplineTechnique_AfterRowActivate(sender As Object, e As EventArgs) Handles dgDisciplineTechnique.AfterRowActivate
        RefreshToolBar()
    End Sub

    ''' <summary>
    ''' With one row its index 0 equals Count - 1, so Up and Down are both disabled while Remove
    ''' stays enabled.
    ''' </summary>
    Private Sub RefreshToolBar()
        ' Set the state of the Up & Down buttons
        If dgDisciplineTechnique.ActiveRow Is Nothing Then
            m_RibbonTab.Ribbon.ToolbarsManager.Tools("ReportDisciplineTechnique_RemoveTechnique").SharedProps.Enabled = False
            m_RibbonTab.Ribbon.ToolbarsManager.Tools("ReportDisciplineTechnique_Up").SharedProps.Enabled = False
            m_RibbonTab.Ribbon.ToolbarsManager.Tools("ReportDisciplineTechnique_Down").SharedProps.Enabled = False
        Else
            m_RibbonTab.Ribbon.ToolbarsManager.Tools("ReportDisciplineTechnique_RemoveTechnique").SharedProps.Enabled = True

            If dgDisciplineTechnique.ActiveRow.Index = 0 Then
                m_RibbonTab.Ribbon.ToolbarsManager.Tools("ReportDisciplineTechnique_Up").SharedProps.Enabled = False
            Else
                m_RibbonTab.Ribbon.ToolbarsManager.Tools("ReportDisciplineTechnique_Up").SharedProps.Enabled = True
            End If
            If dgDisciplineTechnique.ActiveRow.Index = dgDisciplineTechnique.Rows.Count - 1 Then
                m_RibbonTab.Ribbon.ToolbarsManager.Tools("ReportDisciplineTechnique_Down").SharedProps.Enabled = False
            Else
                m_RibbonTab.Ribbon.ToolbarsManager.Tools("ReportDisciplineTechnique_Down").SharedProps.Enabled = True
            End If
        End If
    End Sub

    Private Sub dgDisciplineTechnique_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles dgDisciplineTechnique.DragDrop
        Dim iDropPosition As Integer
        Dim uiello As Infragistics.Win.UIElement

        ' Drag coordinates are in screen space, so they are converted to grid client coordinates
        ' before looking up the element under the cursor.
        uiello = Me.dgDisciplineTechnique.DisplayLayout.UIElement.ElementFromPoint(Me.dgDisciplineTechnique.PointToClient(New Point(e.X, e.Y)))

        ' Walks up from the element to its enclosing row; a drop on a header or empty space gives
        ' Nothing, and then no row moves.
        Dim selectedMoveTo As UltraGridRow = TryCast(uiello.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow), True), UltraGridRow)
        If Not (selectedMoveTo Is Nothing) Then
            iDropPosition = selectedMoveTo.Index

            ' The payload is the selected-rows collection put there by SelectionDrag; any other
            ' drag data gives Nothing and ends the handler.
            Dim selectedMoveFroms As SelectedRowsCollection = CType(e.Data.GetData(GetType(SelectedRowsCollection)), SelectedRowsCollection)
            If selectedMoveFroms Is Nothing Then Return
            Dim rowEnumerator As RowEnumerator = selectedMoveFroms.GetEnumerator

            ' Each selected row is moved in turn to the same drop index.
            While rowEnumerator.MoveNext()
                Dim selectedMoveFrom As UltraGridRow = CType(rowEnumerator.Current, UltraGridRow)
                Me.dgDisciplineTechnique.Rows.Move(selectedMoveFrom, iDropPosition)
            End While
        End If
        ' Runs even when no row was under the drop point, so positions are rewritten and Modified
        ' raised regardless.
        RenumberPositions()
        RaiseEvent Modified(Me, New EventArgs)
    End Sub

    Private Sub dgDisciplineTechnique_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles dgDisciplineTechnique.DragOver
        ' Always allows a move, so drops anywhere over the grid are accepted.
        e.Effect = DragDropEffects.Move

        Dim _ug As UltraGrid = TryCast(sender, UltraGrid)
        Dim point As Point = _ug.PointToClient(New Point(e.X, e.Y))

        ' Within 20 units of the top or bottom edge the grid scrolls one line, letting the user
        ' drag to rows out of view.
        If point.Y < 20 Then
            Me.dgDisciplineTechnique.ActiveRowScrollRegion.Scroll(RowScrollAction.LineUp)
        ElseIf point.Y > (_ug.Height - 20) Then
            Me.dgDisciplineTechnique.ActiveRowScrollRegion.Scroll(RowScrollAction.LineDown)
        End If
    End Sub

    Private Sub UltraGrid1_SelectionDrag(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles dgDisciplineTechnique.SelectionDrag
        ' Starts the drag with the selected rows as the payload that the DragDrop handler reads
        ' back.
        Me.dgDisciplineTechnique.DoDragDrop(Me.dgDisciplineTechnique.Selected.Rows, System.Windows.Forms.DragDropEffects.Move)
    End Sub
#End Region

    ''' <summary>
    ''' Set by BuildRibbon and used to enable or disable the Remove, Up and Down tools.
    ''' </summary>
    Private m_RibbonTab As RibbonTab

    ''' <summary>
    ''' Set by Display; its technique collection is what the grid edits and what new techniques are
    ''' added to.
    ''' </summary>
    Private m_tblReportDiscipline As tblReportDiscipline

    Private m_FunctionKey As String

End Class
