' Provides a dialog for creating or editing one user field on a user tab, including the pick-list
' items of a List-type field. Display clones the field into a working copy that holds all
' list-item edits, then populates the controls and wires the change handlers. ApplyChanges writes
' the control values straight to the original field and merges the copy's list items back by ID.
' The working copy's items are shown in the grid, leaving out those marked deleted. The data type
' selection decides which panels and ribbon group are visible.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid

Public Class frmUserFieldEdit

    Public Enum DisplayMode
        NewUserField
        EditUserField
    End Enum

    ''' <summary>
    ''' Set only by Display, and checked again in RefreshLayout and ApplyChanges.
    ''' </summary>
    Private m_DisplayMode As DisplayMode
    Private m_tblUserTab As tblUserTab
    Private m_tblUserField As tblUserField
    ''' <summary>
    ''' Working clone of m_tblUserField, so list-item edits stay off the original until ApplyChanges
    ''' merges them.
    ''' </summary>
    Private m_tblUserFieldTemp As tblUserField

    Public Sub New()

        InitializeComponent()

        ' The numbers 0 to 6 are the values stored in DataType, and RefreshLayout branches on
        ' them.
        Dim vl As New Infragistics.Win.ValueList
        vl.ValueListItems.Add(0, "Text")
        vl.ValueListItems.Add(1, "DateTime")
        vl.ValueListItems.Add(2, "Numeric")
        vl.ValueListItems.Add(3, "Currency")
        vl.ValueListItems.Add(4, "Yes/No")
        vl.ValueListItems.Add(5, "Decimal")
        vl.ValueListItems.Add(6, "List")

        Me.cbxDataType.DisplayMember = "DisplayText"
        Me.cbxDataType.ValueMember = "DataValue"
        Me.cbxDataType.DataSource = vl.ValueListItems

        ' Columns 1 to 4 of the bound list items are hidden, and column 0 is widened to the
        ' combo's width with headers off, so the dropdown shows a single column.
        Me.cbxDataType.DisplayLayout.Bands(0).Columns(1).Hidden = True
        Me.cbxDataType.DisplayLayout.Bands(0).Columns(2).Hidden = True
        Me.cbxDataType.DisplayLayout.Bands(0).Columns(3).Hidden = True
        Me.cbxDataType.DisplayLayout.Bands(0).Columns(4).Hidden = True

        Me.cbxDataType.DisplayLayout.Bands(0).Columns(0).Width = Me.cbxDataType.Width
        Me.cbxDataType.DisplayLayout.Bands(0).ColHeadersVisible = False

    End Sub

    ''' <summary>
    ''' Raised by ApplyChanges after the changes have been written to the original field and before
    ''' the form closes.
    ''' </summary>
    Public Event UserFieldModified()

    Public Sub Display(DisplayMode As DisplayMode, tblUserTab As tblUserTab, tblUserField As tblUserField)

        Me.m_DisplayMode = DisplayMode
        Me.m_tblUserTab = tblUserTab
        Me.m_tblUserField = tblUserField

        ' Clone is taken before any binding, so the grid and ribbon actions work only on the copy.
        m_tblUserFieldTemp = tblUserField.Clone

        ' A new field starts as modified even before the user edits anything.
        If Me.m_DisplayMode = DisplayMode.NewUserField Then
            Modified = True
        End If

        BSValueListItems.DataSource = m_tblUserFieldTemp.tblUserFieldValueListItems

        Dim rsTab As Infragistics.Win.UltraWinToolbars.RibbonTab = AddRibbonTab("Home", "Home", True)
        CoreFunctions.MergeRibbon("UserFieldEdit_", rsTab, tbMain, 0)

        ' Runs before AddHandlers, so filling the controls does not fire FormDataChanged and set
        ' Modified.
        PopulateForm()

        Call AddHandlers()
        Call RefreshLayout()
        Call RefreshValueLitItemsGrid()

    End Sub

    Private Sub RefreshValueLitItemsGrid()
        ' Rebinds to a new filtered list, so items marked deleted vanish from the grid but stay in
        ' the collection for ApplyChanges to process.
        BSValueListItems.DataSource = (From O As tblUserFieldValueListItem In m_tblUserFieldTemp.tblUserFieldValueListItems Where Not O.ChangeTracker.State = ObjectState.Deleted).ToList
    End Sub

    Public Overrides Function ToolClick(e As ToolClickEventArgs) As Boolean

        Select Case e.Tool.Key

            Case "UserFieldEdit_AddListItem"
                Dim tblValueListItem = New tblUserFieldValueListItem
                tblValueListItem.DisplayText = "New Item"
                ' A fresh Guid is the key ApplyChanges uses to match this item against the
                ' original field's items.
                tblValueListItem.UserFieldValueListItemID = Guid.NewGuid
                Me.m_tblUserFieldTemp.tblUserFieldValueListItems.Add(tblValueListItem)
                Modified = True
                Call RefreshValueLitItemsGrid()

                ' After the rebind the grid rows are new, so the added item is found by reference
                ' through ListObject, and its DisplayText cell is put into edit mode.
                Dim rows As RowEnumerator = dgValueListItems.Rows.GetEnumerator
                While rows.MoveNext
                    Dim tsr As UltraGridRow = rows.Current
                    If tsr.ListObject Is tblValueListItem Then
                        tsr.Cells("DisplayText").Activate()
                        dgValueListItems.Focus()
                        dgValueListItems.PerformAction(UltraGridAction.EnterEditMode, False, False)
                        Exit While
                    End If
                End While

                Return True
            Case "UserFieldEdit_RemoveListItem"
                If dgValueListItems.ActiveRow IsNot Nothing Then
                    If MsgBox("Are you sure you would like to delete the selected list item? This will remove any related data.", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                        Dim vl = CType(dgValueListItems.ActiveRow.ListObject, tblUserFieldValueListItem)
                        ' Marks the item deleted instead of removing it, and the refresh then
                        ' hides it from the grid.
                        vl.MarkAllAsDeleted()
                        Modified = True
                        Call RefreshValueLitItemsGrid()
                    End If


                End If

                Return True
        End Select

        Return False

    End Function

    Public Overrides Sub ApplyChanges()

        ' Commits any cell still being edited in the grid to the working copy before the merge
        ' reads it.
        dgValueListItems.UpdateData()

        m_tblUserField.DataType = CType(cbxDataType.Value, Short)
        m_tblUserField.Height = CType(txtHeight.Value, Short)
        m_tblUserField.PositionLeft = CType(txtLeft.Value, Short)
        m_tblUserField.MaxCharacters = CType(txtMaxCharacters.Value, Short)
        m_tblUserField.MaxValue = CType(txtMaxValue.Value, Decimal)
        m_tblUserField.MinValue = CType(txtMinValue.Value, Decimal)
        m_tblUserField.Label = CType(txtName.Value, String)
        m_tblUserField.PositionTop = CType(txtTop.Value, Short)
        m_tblUserField.Width = CType(txtWidth.Value, Short)

        'Add New
        If Me.m_DisplayMode = DisplayMode.NewUserField Then
            Me.m_tblUserTab.tblUserFields.Add(m_tblUserField)
        End If


        ' Merge by UserFieldValueListItemID: for example, an item added in the copy with ID G is
        ' cloned into the original if the original has no G; if it already has G, only DisplayText
        ' is copied.
        For Each valueItem In m_tblUserFieldTemp.tblUserFieldValueListItems
            Dim item = valueItem
            Dim existingItem As tblUserFieldValueListItem = m_tblUserField.tblUserFieldValueListItems.SingleOrDefault(Function(O) O.UserFieldValueListItemID = item.UserFieldValueListItemID)

            Select Case item.ChangeTracker.State

                Case ObjectState.Deleted
                    If existingItem IsNot Nothing Then
                        existingItem.MarkAllAsDeleted()
                    End If
                ' An Added item may already exist in the original when this method has merged it
                ' before, so only its text is updated.
                Case ObjectState.Added

                    If existingItem Is Nothing Then
                        existingItem = CType(item.Clone, tblUserFieldValueListItem)
                        m_tblUserField.tblUserFieldValueListItems.Add(existingItem)
                    Else
                        existingItem.DisplayText = item.DisplayText
                    End If

                Case ObjectState.Modified
                    existingItem.DisplayText = item.DisplayText

            End Select

        Next

        'check for deleted items
        If m_tblUserFieldTemp.ChangeTracker.ObjectsRemovedFromCollectionProperties.ContainsKey("tblUserFieldValueListItems") Then
            For Each item In m_tblUserFieldTemp.ChangeTracker.ObjectsRemovedFromCollectionProperties("tblUserFieldValueListItems")
                Dim ralItem = CType(item, tblUserFieldValueListItem)
                Dim existingItem As tblUserFieldValueListItem = m_tblUserField.tblUserFieldValueListItems.SingleOrDefault(Function(O) O.UserFieldValueListItemID = ralItem.UserFieldValueListItemID)
                If existingItem IsNot Nothing Then
                    existingItem.MarkAllAsDeleted()
                End If
            Next
        End If

        RaiseEvent UserFieldModified()

        ' Modified is cleared before Close so the form is not left flagged with unsaved edits as
        ' it closes.
        Me.Modified = False
        Me.Close()
    End Sub

    Private Sub PopulateForm()

        Me.cbxDataType.Value = m_tblUserField.DataType
        Me.txtHeight.Value = m_tblUserField.Height
        Me.txtLeft.Value = m_tblUserField.PositionLeft
        Me.txtMaxCharacters.Value = m_tblUserField.MaxCharacters
        Me.txtMaxValue.Value = m_tblUserField.MaxValue
        Me.txtMinValue.Value = m_tblUserField.MinValue
        Me.txtName.Value = m_tblUserField.Label
        Me.txtTop.Value = m_tblUserField.PositionTop
        Me.txtWidth.Value = m_tblUserField.Width

    End Sub

    Private Sub RefreshLayout()

        ' Data type can be chosen only for a new field; an existing field keeps its type.
        If Me.m_DisplayMode = DisplayMode.NewUserField Then
            Me.cbxDataType.ReadOnly = False
        Else
            Me.cbxDataType.ReadOnly = True
        End If

        Try
            ' Text shows the text panel; Numeric, Currency and Decimal show the numeric panel;
            ' DateTime, Yes/No and List hide both.
            Select Case Me.cbxDataType.Value
                Case 0 'Text
                    pnlTextControls.Visible = True
                    pnlNumeric.Visible = False
                Case 1, 4, 6 'DateTime, Yes No, List
                    pnlTextControls.Visible = False
                    pnlNumeric.Visible = False
                Case 2, 3, 5 'Number, Currency, Decimal
                    pnlNumeric.Visible = True
                    pnlTextControls.Visible = False
            End Select

            ' Only List (6) opens the list-item panel and the ribbon group for adding and removing
            ' items.
            If Me.cbxDataType.Value = 6 Then
                SplitContainer1.Panel2Collapsed = False
                Call SetRibbonGroupVisibility("Home", "UserFieldEdit_ListItems", True)
            Else
                SplitContainer1.Panel2Collapsed = True
                Call SetRibbonGroupVisibility("Home", "UserFieldEdit_ListItems", False)
            End If
        Catch
            CoreFunctions.ShowErrorMessage("Data type is not valid", "User Fields")
        End Try

    End Sub

    ''' <summary>
    ''' Bound by Handles, so it also runs while PopulateForm sets the initial data type.
    ''' </summary>
    Private Sub cbxDataType_ValueChanged(sender As Object, e As EventArgs) Handles cbxDataType.ValueChanged
        Call RefreshLayout()
    End Sub

    Private Sub dgValueListItems_AfterCellUpdate(sender As Object, e As CellEventArgs)
        ' Only edits to the DisplayText column count as changes.
        If e.Cell.Column.Key = "DisplayText" Then
            Modified = True
        End If

    End Sub

    Private Sub FormDataChanged(sender As Object, e As EventArgs)
        Modified = True
    End Sub


    Private Sub AddHandlers()
        AddHandler dgValueListItems.AfterCellUpdate, AddressOf dgValueListItems_AfterCellUpdate
        AddHandler cbxDataType.ValueChanged, AddressOf FormDataChanged
        AddHandler txtHeight.ValueChanged, AddressOf FormDataChanged
        AddHandler txtLeft.ValueChanged, AddressOf FormDataChanged
        AddHandler txtMaxCharacters.ValueChanged, AddressOf FormDataChanged
        AddHandler txtMaxValue.ValueChanged, AddressOf FormDataChanged
        AddHandler txtMinValue.ValueChanged, AddressOf FormDataChanged
        AddHandler txtName.ValueChanged, AddressOf FormDataChanged
        AddHandler txtTop.ValueChanged, AddressOf FormDataChanged
        AddHandler txtWidth.ValueChanged, AddressOf FormDataChanged
    End Sub

    Protected Overrides Sub SetFunctionKey()
        ' Same name as the prefix of the ribbon tool keys handled in ToolClick.
        m_FunctionKey = "UserFieldEdit"
    End Sub

End Class
