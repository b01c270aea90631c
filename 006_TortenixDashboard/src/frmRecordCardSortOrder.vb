' Lets the user reorder a list of sortable lookup records bound to a grid, using Up/Down ribbon
' buttons or by dragging selected rows, and saves only the positions that changed. Display must be
' called first: it records each item's Position by list index, merges the form's toolbar into the
' Home ribbon tab and binds the list. Every move renumbers the items 1..n in grid order.
' ApplyChanges sends the changed positions through CacheManager and sets PositionsModified.
' Otherwise FormClosing writes the recorded positions back, so the caller's objects end unchanged.
Imports System.Windows.Forms
Imports Infragistics
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.Core
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataProxy
Public Class frmRecordCardSortOrder
    Inherits frmEditBase
    ''' <summary>
    ''' Toolbars manager of the Home ribbon, set in Display. ToolClick and RefreshToolBar look up
    ''' the merged tools in it, so both depend on Display having run.
    ''' </summary>
    Private ContainerToolBarManager As UltraToolbarsManager
    Private m_SortableLookupList As System.ComponentModel.BindingList(Of ISortableLookup)
    ''' <summary>
    ''' Position of each item at Display time, stored at the same index as its item. ApplyChanges
    ''' compares against it and FormClosing restores from it.
    ''' </summary>
    Private m_OriginalPositions As Generic.List(Of Short)


    ''' <summary>
    ''' Set True only when ApplyChanges sent at least one changed position. The caller can read it
    ''' after the form closes, and it stops FormClosing from restoring the recorded positions.
    ''' </summary>
    Public PositionsModified As Boolean

    Public Sub Display(ByVal FunctionKey As String, ByVal SortableLookupList As System.ComponentModel.BindingList(Of Tortenix.DataObject.ISortableLookup))
        PositionsModified = False
        Me.m_OriginalPositions = New Generic.List(Of Short)
        For Each l As ISortableLookup In SortableLookupList
            Me.m_OriginalPositions.Add(l.Position)
        Next
        Dim rt As RibbonTab = GetRibbonTab("Home")
        ContainerToolBarManager = rt.Ribbon.ToolbarsManager
        ' The prefix passed here matches the keys that ToolClick and RefreshToolBar look up.
        CoreV4.CoreFunctions.MergeRibbon("RecordCardSortOrder_", rt, Me.tbMain, 0)

        Me.m_SortableLookupList = SortableLookupList
        Me.bsSortableLookup.DataSource = Me.m_SortableLookupList
        ' Activating the first row raises AfterRowActivate, which sets the button states. With no
        ' rows nothing is activated, so both buttons are disabled here instead.
        If dgSortableLookup.Rows.Count <> 0 Then
            dgSortableLookup.Rows(0).Activate()
        Else
            ContainerToolBarManager.Tools("RecordCardSortOrder_Up").SharedProps.Enabled = False
            ContainerToolBarManager.Tools("RecordCardSortOrder_Down").SharedProps.Enabled = False
        End If

    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Me.Dock = DockStyle.Fill
    End Sub

    ''' <summary>
    ''' Returns True for the two sort tools and False for any other key, so the caller can handle
    ''' those.
    ''' </summary>
    Public Overrides Function ToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean

        Select Case e.Tool.Key
            Case "RecordCardSortOrder_Up"
                Dim ugrParent As UltraGridRow
                Dim ugr As UltraGridRow
                ugrParent = Me.dgSortableLookup.ActiveRow

                If Not ugrParent Is Nothing Then
                    ' GetSibling gives Nothing on the first row, so Up does nothing there. Moving
                    ' the active row to its predecessor's index swaps the two: rows A,B,C with C
                    ' active become A,C,B, and RenumberPositions then gives C position 2 and B
                    ' position 3.
                    ugr = ugrParent.GetSibling(SiblingRow.Previous)

                    If Not ugr Is Nothing Then
                        Me.dgSortableLookup.Rows.Move(ugrParent, ugr.Index)
                        Me.RenumberPositions()
                        Me.RefreshToolBar()
                        Me.Modified = True
                    End If
                End If
                Return True
            Case "RecordCardSortOrder_Down"
                Dim ugrParent As UltraGridRow
                Dim ugr As UltraGridRow
                ugrParent = Me.dgSortableLookup.ActiveRow

                If Not ugrParent Is Nothing Then
                    ' Mirror of Up: the last row has no next sibling, so nothing moves.
                    ugr = ugrParent.GetSibling(SiblingRow.Next)

                    If Not ugr Is Nothing Then
                        Me.dgSortableLookup.Rows.Move(ugrParent, ugr.Index)
                        Me.RenumberPositions()
                        Me.RefreshToolBar()
                        Me.Modified = True
                    End If
                End If
                Return True
        End Select
        Return False
    End Function

    Public Overrides Sub ApplyChanges()
        ' Commits any pending cell edit into the bound objects before positions are compared.
        Me.UpdateData()
        Dim SortableLookup As New Generic.List(Of ISortableLookup)

        Dim record As dtoSortableRecordCardUpdate
        Dim list As Generic.List(Of dtoSortableRecordCardUpdate)
        list = New Generic.List(Of dtoSortableRecordCardUpdate)

        For i As Integer = 0 To Me.m_SortableLookupList.Count - 1
            ' Pairs item i with its own recorded position, which holds only while the bound list
            ' keeps the order it had in Display. Moves change grid rows and Position values, and
            ' only items whose position differs are sent.
            If Not (Me.m_SortableLookupList.Item(i).Position = Me.m_OriginalPositions.Item(i)) Then
                record = New dtoSortableRecordCardUpdate
                record.Position = Me.m_SortableLookupList.Item(i).Position
                record.RecordID = Me.m_SortableLookupList.Item(i).RecordID.Value
                list.Add(record)
            End If
        Next

        If list.Count > 0 Then
            Using cm As CoreV4.CacheManager = New CoreV4.CacheManager(CoreV4.Common.ConnectionKey)
                ' Item(0) exists here because at least one item changed. Its runtime type name is
                ' passed along with the changes.
                cm.UpdateSortableLookupList(Me.UpdateContext, Me.m_SortableLookupList.Item(0).GetType().ToString(), list)
            End Using
            ' Set before Close so that FormClosing keeps the new positions instead of restoring
            ' the recorded ones.
            PositionsModified = True
        End If
        Me.Modified = False
        Me.Close()
    End Sub

    Public Sub UpdateData()
        Me.dgSortableLookup.UpdateData()
    End Sub


    ''' <summary>
    ''' Walks the rows in displayed order and assigns 1-based positions. It writes only to items
    ''' whose value differs, so unchanged objects are left alone.
    ''' </summary>
    Private Sub RenumberPositions()
        Dim counter As Integer = 1
        For Each row As UltraGridRow In dgSortableLookup.Rows
            Dim record As ISortableLookup = CType(row.ListObject, ISortableLookup)
            If record.Position <> counter Then
                record.Position = (CType(counter, Short))
            End If
            counter = counter + 1
        Next
    End Sub

    Private Sub dgSortableLookup_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgSortableLookup.AfterRowActivate
        RefreshToolBar()
    End Sub

    ''' <summary>
    ''' Up is disabled on the first row and Down on the last, so with a single row both are off.
    ''' </summary>
    Private Sub RefreshToolBar()
        If Me.dgSortableLookup.ActiveRow Is Nothing Then
            ContainerToolBarManager.Tools("RecordCardSortOrder_Up").SharedProps.Enabled = False
            ContainerToolBarManager.Tools("RecordCardSortOrder_Down").SharedProps.Enabled = False

        Else
            If Me.dgSortableLookup.ActiveRow.Index = 0 Then
                ContainerToolBarManager.Tools("RecordCardSortOrder_Up").SharedProps.Enabled = False
            Else
                ContainerToolBarManager.Tools("RecordCardSortOrder_Up").SharedProps.Enabled = True
            End If

            If Me.dgSortableLookup.ActiveRow.Index = Me.dgSortableLookup.Rows.Count - 1 Then
                ContainerToolBarManager.Tools("RecordCardSortOrder_Down").SharedProps.Enabled = False
            Else
                ContainerToolBarManager.Tools("RecordCardSortOrder_Down").SharedProps.Enabled = True
            End If
        End If
    End Sub


    Private Sub dgSortableLookup_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgSortableLookup.DragDrop
        Dim i As Integer
        Dim p As System.Drawing.Point
        Dim selUIElement As Infragistics.Win.UIElement
        Dim row As UltraGridRow

        ' Drop coordinates are in screen space. Converting them to client space lets the grid find
        ' the row under the pointer, and a drop outside any row is ignored.
        p = dgSortableLookup.PointToClient(New System.Drawing.Point(e.X, e.Y))
        selUIElement = Me.dgSortableLookup.DisplayLayout.UIElement.ElementFromPoint(p)
        row = TryCast(selUIElement.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow), True), UltraGridRow)
        If Not row Is Nothing Then
            i = row.Index

            Dim rows As Infragistics.Win.UltraWinGrid.SelectedRowsCollection
            Dim rowEnumerator As System.Collections.IEnumerator
            Dim row2 As Infragistics.Win.UltraWinGrid.UltraGridRow

            ' The data is the selected-rows collection passed by SelectionDrag. Any other data
            ' yields Nothing and the drop is ignored.
            rows = CType(e.Data.GetData(GetType(Infragistics.Win.UltraWinGrid.SelectedRowsCollection)), Infragistics.Win.UltraWinGrid.SelectedRowsCollection)
            If rows Is Nothing Then Return

            rowEnumerator = rows.GetEnumerator

            Do While (rowEnumerator.MoveNext())
                row2 = CType(rowEnumerator.Current, Infragistics.Win.UltraWinGrid.UltraGridRow)
                ' Each selected row is moved to the target row's index in turn, and positions are
                ' renumbered once afterwards for the new order.
                Me.dgSortableLookup.Rows.Move(row2, i)
            Loop
            RenumberPositions()
            Me.Modified = True
        End If
    End Sub

    Private Sub dgSortableLookup_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgSortableLookup.DragOver
        Dim mousePos As System.Drawing.Point

        e.Effect = DragDropEffects.Move

        With CType(sender, UltraGrid)
            'retrieves the position of the mouse pointer
            mousePos = .PointToClient(New System.Drawing.Point(e.X, e.Y))

            'scroll one row up if the mouse pointer is at the top part of the grid
            If mousePos.Y < 20 Then
                Me.dgSortableLookup.ActiveRowScrollRegion.Scroll(RowScrollAction.LineUp)
            ElseIf mousePos.Y > .Height - 20 Then
                'scroll one row down if the mouse pointer is 
                'at the bottom part of the grid  
                Me.dgSortableLookup.ActiveRowScrollRegion.Scroll(RowScrollAction.LineDown)
            End If
        End With
    End Sub

    Private Sub UltraGrid1_SelectionDrag(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dgSortableLookup.SelectionDrag

        ' The selected rows become the drag data, which DragDrop reads back by its type.
        dgSortableLookup.DoDragDrop(dgSortableLookup.Selected.Rows, DragDropEffects.Move)

    End Sub

    Private Sub frmRecordCardSortOrder_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Without a successful apply, every item gets its recorded position back. This undoes the
        ' moves on the caller's objects, which are the same instances bound in Display.
        If Not PositionsModified Then
            For i As Integer = 0 To Me.m_SortableLookupList.Count - 1
                Me.m_SortableLookupList.Item(i).Position = Me.m_OriginalPositions.Item(i)
            Next
        End If
    End Sub
End Class
