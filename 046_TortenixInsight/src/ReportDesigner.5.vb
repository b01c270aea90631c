' Builds the designer's field explorer tree and toolbox image group from the current design and
' its data source. It then turns clicks, renames and drags on them into property-grid displays,
' ToolboxItemSelected events, model updates and drag payloads. Each draggable tree node carries a
' DragElement, and both drag handlers send an Object array, so one drop target can read either
' source. Key-downs aimed at the focus textbox are intercepted before normal dispatch. Moved or
' resized design elements are written back into the report model, and bands are laid out
' recursively into header, detail and footer area canvases beside band maps.
Option Explicit On
Option Strict On

Imports Tortenix.Insight.ReportTypes
Imports Tortenix.Insight.ReportDesignControls
Imports Tortenix.CoreV4
Imports Infragistics.Win.UltraWinTree
Imports Canvas = System.Windows.Controls.Canvas

Partial Public Class ReportDesigner
    Inherits System.Windows.Forms.UserControl

#Region "Scratch Design Mode Variables & Screen Control/Properties"

#End Region

#Region "Windows Designer Interfaces"
    ''' <summary>
    ''' Rebuilds the tree from scratch on each call. It clears all nodes and, only when the canvas
    ''' has a design, recreates the single Name column and four root groups keyed
    ''' "__DatabaseFields", "__LocalFields", "__FormulaFields" and "__SpecialFields"; the click
    ''' handler matches the first three by key. Root nodes get no Tag here, so only leaf nodes carry
    ''' a DragElement holding the field kind, the field name and either its data type or its
    ''' special-field kind.
    ''' </summary>
    Private Sub PopulateFieldExplorer()
        'Clear Nodes
        Me.tvFieldExplorer.Nodes.Clear()

        If DesignUICanvas.Design IsNot Nothing Then
            ' Columns are cleared before "Name" is added so each rebuild starts from an empty
            ' column set.
            Dim ColumnSet As UltraTreeColumnSet = Me.tvFieldExplorer.ColumnSettings.RootColumnSet
            ColumnSet.Columns.Clear()

            Me.tvFieldExplorer.Indent = 15

            ' A bug in the new version of Infragistics requires us to manually change the SelectionTypeProperty to a different setting
            Me.tvFieldExplorer.Override.SelectionType = SelectType.None
            ' Extended selection lets several fields be selected at once, and the drag handler
            ' below packs every selected node's Tag into the drag payload.
            Me.tvFieldExplorer.Override.SelectionType = SelectType.Extended
            Me.tvFieldExplorer.ColumnSettings.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.None
            Me.tvFieldExplorer.ColumnSettings.CellAppearance.BorderColor = Color.FromKnownColor(System.Drawing.KnownColor.ControlLight)
            Me.tvFieldExplorer.ColumnSettings.LabelPosition = NodeLayoutLabelPosition.None

            'Add Column
            Dim NameCol As UltraTreeNodeColumn = ColumnSet.Columns.Add("Name")
            NameCol.DataType = GetType(String)
            ' The name column's preferred width is half the control's current width, e.g. a
            ' 400-pixel-wide control gives a 200-pixel cell; AutoFitColumns then resizes all
            ' columns to fill the tree.
            NameCol.LayoutInfo.PreferredCellSize = New System.Drawing.Size(CInt(Me.Width / 2), 0)

            NameCol.AllowCellEdit = Infragistics.Win.UltraWinTree.AllowCellEdit.Default
            Me.tvFieldExplorer.ColumnSettings.AutoFitColumns = Infragistics.Win.UltraWinTree.AutoFitColumns.ResizeAllColumns
            NameCol.SortType = Infragistics.Win.UltraWinTree.SortType.None


            'Add Datadicationary Items

            'This report filed datasource is made up of 
            'Design.UserTables
            'Design.Datasource
            'Capture information from the UserTables
            Dim DatasourceRoot As UltraTreeNode = Me.tvFieldExplorer.Nodes.Add("__DatabaseFields", "Database Fields")
            DatasourceRoot.SetCellValue(NameCol, "Database Fields")
            Dim DatasourceNode As UltraTreeNode
            ' Database fields are listed only when the data source is a DataSet; for any other
            ' data source this group stays empty.
            If TypeOf (Me.Datasource) Is DataSet Then
                'First Capture all the required table/columns.
                With CType(Me.Datasource, DataSet)
                    Dim DTName = Me.Design.DataMember
                    ' An empty DataMember falls back to the first table's name, e.g. a DataSet
                    ' whose first table is "Orders" lists the Orders columns.
                    If DTName = "" Then
                        DTName = CType(Me.Datasource, DataSet).Tables(0).TableName
                    End If


                    ' A DataMember that names no table in the DataSet shows an error and leaves
                    ' this group empty, but the local, formula and special groups are still built.
                    If CType(Me.Datasource, DataSet).Tables.Contains(DTName) Then
                        For Each col As DataColumn In CType(Me.Datasource, DataSet).Tables(DTName).Columns

                            DatasourceNode = DatasourceRoot.Nodes.Add(col.ColumnName)
                            DatasourceNode.SetCellValue(NameCol, col.ColumnName)
                            ' The DragElement records the column name and the column's DataType,
                            ' which is what a drop of this node receives.
                            DatasourceNode.Tag = New DragElement(ReportTypes.DragElementTypeEnum.DatabaseField, col.ColumnName, col.DataType)
                        Next
                    Else
                        CoreFunctions.ShowErrorMessage("The Datamember for this report cannot be found in the Datasource", "Display Datasource Fields")
                    End If


                End With
            End If

            Dim LocalFieldsRoot As UltraTreeNode = Me.tvFieldExplorer.Nodes.Add("__LocalFields", "Local Fields")
            LocalFieldsRoot.SetCellValue(NameCol, "Local Fields")
            Dim LocalFieldNode As UltraTreeNode
            ' Local fields come from the primary report's definitions in dictionary key order;
            ' each node's key and text are the definition key, which the rename handler later
            ' compares against.
            For Each key As String In Me.Design.PrimaryReport().AsReport.LocalFieldDefinitions.Keys
                LocalFieldNode = LocalFieldsRoot.Nodes.Add(key)
                LocalFieldNode.SetCellValue(NameCol, key)
                LocalFieldNode.Tag = New DragElement(ReportTypes.DragElementTypeEnum.LocalField, key, Me.Design.PrimaryReport().AsReport.LocalFieldDefinitions(key).DataType)
            Next
            Dim FormulaFieldsRoot As UltraTreeNode = Me.tvFieldExplorer.Nodes.Add("__FormulaFields", "Formula Fields")
            FormulaFieldsRoot.SetCellValue(NameCol, "Formula Fields")
            Dim FormulaFieldNode As UltraTreeNode
            ' Formula fields are read from the design itself rather than from the primary report,
            ' so the two groups come from different owners.
            For Each key As String In Me.Design.FormulaFieldDefinitions.Keys
                FormulaFieldNode = FormulaFieldsRoot.Nodes.Add(key)
                FormulaFieldNode.SetCellValue(NameCol, key)
                FormulaFieldNode.Tag = New DragElement(ReportTypes.DragElementTypeEnum.FormulaField, key, Me.Design.FormulaFieldDefinitions(key).DataType)
            Next

            Dim SpecialFieldsRoot As UltraTreeNode = Me.tvFieldExplorer.Nodes.Add("__SpecialFields", "Special Fields")
            SpecialFieldsRoot.SetCellValue(NameCol, "Special Fields")
            Dim SpecialFieldNode As UltraTreeNode

            ' Special fields are fixed entries: the node key is the internal name, the displayed
            ' text is a friendly label, and the tag carries a SpecialFieldTypeEnum value in place
            ' of a data type.
            SpecialFieldNode = SpecialFieldsRoot.Nodes.Add("__CurrentDateTime")
            SpecialFieldNode.SetCellValue(NameCol, "Todays Date and Time")
            SpecialFieldNode.Tag = New DragElement(ReportTypes.DragElementTypeEnum.SpecialField, "__CurrentDateTime", ReportTypes.SpecialFieldTypeEnum.CurrentDate)

            SpecialFieldNode = SpecialFieldsRoot.Nodes.Add("__CurrentDate")
            SpecialFieldNode.SetCellValue(NameCol, "Todays Date")
            SpecialFieldNode.Tag = New DragElement(ReportTypes.DragElementTypeEnum.SpecialField, "__CurrentDate", ReportTypes.SpecialFieldTypeEnum.CurrentDate)

            SpecialFieldNode = SpecialFieldsRoot.Nodes.Add("__PageNumber")
            SpecialFieldNode.SetCellValue(NameCol, "Page Number")
            SpecialFieldNode.Tag = New DragElement(ReportTypes.DragElementTypeEnum.SpecialField, "__PageNumber", ReportTypes.SpecialFieldTypeEnum.PageNo)

        End If

    End Sub

    ''' <summary>
    ''' Left empty, so every label edit proceeds to AfterLabelEdit unchanged.
    ''' </summary>
    Private Sub tvFieldExplorer_BeforeLabelEdit(sender As Object, e As CancelableNodeEventArgs) Handles tvFieldExplorer.BeforeLabelEdit
    End Sub

    ''' <summary>
    ''' Treats the edited text as a rename of a local or formula field, with the node's DragElement
    ''' holding the old name. A valid, unused name rekeys the definition dictionary (remove, then
    ''' add the same definition object), calls the matching Update...FieldData to rewrite
    ''' references, updates the Tag and marks the design modified. An invalid or duplicate name
    ''' restores the old text and marks nothing. Unchanged text does nothing, and database and
    ''' special fields fall through the Select untouched.
    ''' </summary>
    Private Sub tvFieldExplorer_AfterLabelEdit(sender As Object, e As NodeEventArgs) Handles tvFieldExplorer.AfterLabelEdit
        Dim de As DragElement = CType(e.TreeNode.Tag, DragElement)
        Dim lf As LocalFieldDefinition
        Dim ff As FormulaFieldDefinition

        Select Case de.DragElementType
            Case ReportTypes.DragElementTypeEnum.LocalField
                ' The definition is fetched under the old name before the rename so the same
                ' object can be re-added under the new key.
                lf = Me.Design.PrimaryReport.AsReport.LocalFieldDefinitions(de.DragElementName)
                If e.TreeNode.Text <> de.DragElementName Then
                    If ReportShared.ValidVariableName("Variable", e.TreeNode.Text) Then
                        ' E.g. renaming "Total" to "SubTotal" when "SubTotal" already exists shows
                        ' an error and puts "Total" back on the node.
                        If Me.Design.PrimaryReport.AsReport.LocalFieldDefinitions.ContainsKey(e.TreeNode.Text) Then
                            CoreFunctions.ShowErrorMessage("Variable name already exists", "Variable Exists")
                            e.TreeNode.Text = de.DragElementName
                            Exit Select
                        Else
                            'remove and update all report sections that reference orginal name to new value.
                            Me.Design.PrimaryReport.AsReport.LocalFieldDefinitions.Remove(de.DragElementName)
                            Me.Design.PrimaryReport.AsReport.LocalFieldDefinitions.Add(e.TreeNode.Text, lf)
                            'Made Change
                            Me.UpdateLocalFieldData(de.DragElementName, e.TreeNode.Text)
                            ' The Tag's name is updated only after UpdateLocalFieldData has used
                            ' it as the old name.
                            de.DragElementName = e.TreeNode.Text
                        End If
                    Else
                        e.TreeNode.Text = de.DragElementName
                        Exit Select
                    End If
                    ' Reached only after a successful rename; both failure paths leave through
                    ' Exit Select first.
                    Me.SetModified()
                End If

            Case ReportTypes.DragElementTypeEnum.FormulaField

                ' Mirrors the local-field branch, but against the design's formula definitions and
                ' validated under the "Formula" label instead of "Variable".
                ff = Me.Design.FormulaFieldDefinitions(de.DragElementName)
                If e.TreeNode.Text <> de.DragElementName Then
                    If ReportShared.ValidVariableName("Formula", e.TreeNode.Text) Then
                        If Me.Design.FormulaFieldDefinitions.ContainsKey(e.TreeNode.Text) Then
                            CoreFunctions.ShowErrorMessage("Formula name already exists", "Formula Exists")
                            e.TreeNode.Text = de.DragElementName
                            Exit Select
                        Else
                            'remove and update all report sections that reference orginal name to new value.
                            Me.Design.FormulaFieldDefinitions.Remove(de.DragElementName)
                            Me.Design.FormulaFieldDefinitions.Add(e.TreeNode.Text, ff)
                            'Made Change
                            UpdateFormulaFieldData(de.DragElementName, e.TreeNode.Text)
                            de.DragElementName = e.TreeNode.Text
                        End If
                    Else
                        e.TreeNode.Text = de.DragElementName
                        Exit Select
                    End If
                    Me.SetModified()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Hit-tests the click, makes the node under it the only selection, then shows the matching
    ''' definition or DataColumn in the property grid and raises ToolboxItemSelected with the field
    ''' kind and name. A click on a group root instead raises the event with an empty name and
    ''' clears the grid; a click on empty space does nothing.
    ''' </summary>
    Private Sub tvFieldExplorer_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles tvFieldExplorer.MouseClick
        Dim de As DragElement
        Dim n As UltraTreeNode = Me.tvFieldExplorer.GetNodeFromPoint(e.X, e.Y)
        If Not n Is Nothing Then
            ' Clearing first makes a plain click replace any multi-selection, so the property
            ' display refers to one node.
            Me.tvFieldExplorer.SelectedNodes.Clear()
            n.Selected = True
            If TypeOf n.Tag Is DragElement Then
                de = CType(n.Tag, DragElement)
                Select Case de.DragElementType
                    Case ReportTypes.DragElementTypeEnum.LocalField
                        Me.UIElementPropertyGrid.Display(Me.Design.PrimaryReport.AsReport.LocalFieldDefinitions(de.DragElementName))
                        RaiseEvent ToolboxItemSelected(Me, New DesignUIToolBoxItemSelected_EventArgs(ReportTypes.DragElementTypeEnum.LocalField, de.DragElementName, e))
                    Case ReportTypes.DragElementTypeEnum.FormulaField
                        Me.UIElementPropertyGrid.Display(Me.Design.FormulaFieldDefinitions(de.DragElementName))
                        RaiseEvent ToolboxItemSelected(Me, New DesignUIToolBoxItemSelected_EventArgs(ReportTypes.DragElementTypeEnum.FormulaField, de.DragElementName, e))
                    Case ReportTypes.DragElementTypeEnum.DatabaseField
                        ' Database columns are looked up through Design.DataMember directly, so
                        ' with an empty DataMember the click shows nothing and raises no event.
                        If Me.Design.DataMember <> "" Then
                            Me.UIElementPropertyGrid.Display(CType(Me.m_DataSource, DataSet).Tables(Me.Design.DataMember).Columns(de.DragElementName))
                            RaiseEvent ToolboxItemSelected(Me, New DesignUIToolBoxItemSelected_EventArgs(ReportTypes.DragElementTypeEnum.DatabaseField, de.DragElementName, e))
                        End If
                End Select
            Else
                ' The special-fields root matches none of these keys and only clears the grid;
                ' special-field leaves match no Select case above, so they raise nothing.
                If n.Key = "__LocalFields" Then
                    RaiseEvent ToolboxItemSelected(Me, New DesignUIToolBoxItemSelected_EventArgs(ReportTypes.DragElementTypeEnum.LocalField, "", e))
                ElseIf n.Key = "__FormulaFields" Then
                    RaiseEvent ToolboxItemSelected(Me, New DesignUIToolBoxItemSelected_EventArgs(ReportTypes.DragElementTypeEnum.FormulaField, "", e))
                ElseIf n.Key = "__DatabaseFields" Then

                    RaiseEvent ToolboxItemSelected(Me, New DesignUIToolBoxItemSelected_EventArgs(ReportTypes.DragElementTypeEnum.DatabaseField, "", e))
                End If
                Me.UIElementPropertyGrid.Clear()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Packs the Tag of every selected node, in SelectedNodes order, into an Object array and
    ''' starts a Move drag with it. Group roots have no Tag set here, so a selection that includes
    ''' one puts Nothing in that slot.
    ''' </summary>
    Private Sub tvFieldExplorer_SelectionDragStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvFieldExplorer.SelectionDragStart
        Dim arData(Me.tvFieldExplorer.SelectedNodes.Count - 1) As Object
        Dim i As Integer
        For i = 0 To Me.tvFieldExplorer.SelectedNodes.Count - 1
            arData(i) = Me.tvFieldExplorer.SelectedNodes(i).Tag
        Next
        Me.tvFieldExplorer.DoDragDrop(arData, System.Windows.Forms.DragDropEffects.Move)
    End Sub


    ''' <summary>
    ''' Rebuilds the toolbox "Images" group from the primary report's AvailableImages: each item's
    ''' key is the resource key and its text is the image's ImageName, which the edit, click and
    ''' drag handlers rely on.
    ''' </summary>
    Private Sub PopulateImageList()
        'Load Image from current report
        Me.barToolBox.Groups("Images").Items.Clear()
        Dim itm As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem

        For Each key As String In Me.DesignUICanvas.Design.PrimaryReport.AvailableImages.Keys
            itm = Me.barToolBox.Groups("Images").Items.Add(key, Me.DesignUICanvas.Design.PrimaryReport.AvailableImages(key).ImageName)
            itm.Tag = "Image"
            itm.Settings.AppearancesSmall.Appearance.Image = My.Resources.AddImage32

            itm.ToolTipText = "Resource Name : " & key

        Next
    End Sub

    ''' <summary>
    ''' When an Images item leaves edit mode, its new text is stored as the ImageName of the image
    ''' under the item's key, keeping the toolbox and the report in step; edits in other groups are
    ''' ignored.
    ''' </summary>
    Private Sub barToolBox_ItemExitedEditMode(sender As Object, e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles barToolBox.ItemExitedEditMode
        'Item Name has been changed.
        'Update Images 
        Select Case e.Item.Group.Key
            Case "Images"
                ' The edited item, e.Item, supplies both the image key and the new name.
                Me.DesignUICanvas.Design.PrimaryReport.AvailableImages(e.Item.Key).ImageName = e.Item.Text
            Case Else
        End Select

    End Sub

    Private Sub barToolBox_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles barToolBox.MouseClick
        ' The position comes from Control.MousePosition in screen coordinates, converted to the
        ' bar's client coordinates, rather than from e.
        Dim pnt As System.Drawing.Point = Me.barToolBox.PointToClient(System.Windows.Forms.Control.MousePosition)
        Dim grp As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup

        grp = Me.barToolBox.GroupFromPoint(pnt)
        ' curToolBarItem is set before the group check, so it holds the item under the pointer, or
        ' Nothing, even when the click misses every group; being a field, it keeps that value
        ' after this handler returns.
        Me.curToolBarItem = Me.barToolBox.ItemFromPoint(pnt)
        If grp Is Nothing Then Exit Sub
        Select Case grp.Key
            Case "Images"
                If Not Me.curToolBarItem Is Nothing Then
                    ' Clicking an image item raises its key; clicking blank space inside the
                    ' Images group raises an empty name; clicks in other groups raise nothing.
                    RaiseEvent ToolboxItemSelected(Me, New DesignUIToolBoxItemSelected_EventArgs(ReportTypes.DragElementTypeEnum.Image, Me.curToolBarItem.Key, e))
                Else
                    RaiseEvent ToolboxItemSelected(Me, New DesignUIToolBoxItemSelected_EventArgs(ReportTypes.DragElementTypeEnum.Image, "", e))
                End If

            Case Else

        End Select

    End Sub



    ''' <summary>
    ''' Wraps the dragged item in a one-element DragElement array, giving the same Object array
    ''' shape as a field-explorer drag. The group key picks the kind: "Images" gives Image,
    ''' "FormControls" gives FormControl, and every other group gives Shape, with the item key as
    ''' the element name.
    ''' </summary>
    Private Sub barToolBox_ItemDragging(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.CancelableItemEventArgs) Handles barToolBox.ItemDragging
        Dim dataArray(0) As Object
        If e.Item.Group.Key = "Images" Then
            dataArray(0) = New DragElement(ReportTypes.DragElementTypeEnum.Image, e.Item.Key)
        ElseIf e.Item.Group.Key = "FormControls" Then
            dataArray(0) = New DragElement(ReportTypes.DragElementTypeEnum.FormControl, e.Item.Key)
        Else
            dataArray(0) = New DragElement(ReportTypes.DragElementTypeEnum.Shape, e.Item.Key)
        End If
        Me.barToolBox.DoDragDrop(dataArray, System.Windows.Forms.DragDropEffects.Move)
    End Sub


#End Region

#Region "Report Control.controls Methods"
    ' This method captures WM_KEYDOWN messages before the keyboard driver.
    Private Const WM_KEYDOWN As Integer = &H100
    ''' <summary>
    ''' These are the Win32 message ids for the three character messages that a key-down can
    ''' generate once translated.
    ''' </summary>
    Private Const WM_CHAR As Integer = &H102
    Private Const WM_SYSCHAR As Integer = &H106
    Private Const WM_IME_CHAR As Integer = &H286
    ''' <summary>
    ''' Previews key messages routed to child controls, handing only a WM_KEYDOWN aimed at the
    ''' control named "txtReceiveDesignFocus" to ProcessKeyDown with its virtual-key code. When
    ''' ProcessKeyDown reports the key handled, queued WM_CHAR, WM_SYSCHAR and WM_IME_CHAR messages
    ''' are discarded so the textbox does not also receive the character. No Return is reached, so
    ''' the function yields the default False on every path.
    ''' </summary>
    Protected Overrides Function ProcessKeyPreview(ByRef m As System.Windows.Forms.Message) As Boolean

        If m.Msg = WM_KEYDOWN Then
            If System.Windows.Forms.Control.FromHandle(m.HWnd).Name = "txtReceiveDesignFocus" Then
                If ProcessKeyDown(m.WParam.ToInt32) = True Then
                    Me.RemovePendingMessages(WM_CHAR, WM_CHAR)
                    Me.RemovePendingMessages(WM_SYSCHAR, WM_SYSCHAR)
                    Me.RemovePendingMessages(WM_IME_CHAR, WM_IME_CHAR)
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Writes a dragged or resized design element back into the report model. For a display object
    ''' it first checks whether its top left the owner sub-area's vertical span and, if so, moves it
    ''' to the sub-area containing the new top; it then stores offsets and size as Int16 and
    ''' refreshes type-specific visuals. For a resized sub-area it stores the new height and reloads
    ''' the whole design.
    ''' </summary>
    Protected Friend Overloads Sub UpdateDesignElement(ByVal SelectedObject As DesignUIBase)
        If TypeOf SelectedObject Is DesignUIDisplayObject Then
            Dim duio As DesignUIDisplayObject = CType(SelectedObject, DesignUIDisplayObject)
            Dim objTop As Int16 = CShort(Canvas.GetTop(duio))
            ' E.g. an owner at top 200 with ActualHeight 100 keeps tops from 200 to 300; a top of
            ' 310 triggers the move.
            If objTop < Canvas.GetTop(duio.OwnerCanvas) Or objTop > Canvas.GetTop(duio.OwnerCanvas) + duio.OwnerCanvas.ActualHeight Then
                '1) Remove From Owner Object and Update Treeview
                Me.UiElementExplorer.RemoveNode(duio.DisplayObject)

                '2) Add to listbar that top is within,
                '   if included in cannot be dropped.
                Dim uisa As DesignUISubArea = Nothing

                ' Sub-areas are scanned in the canvas's child order and the first whose span
                ' contains the top wins; both ends are inclusive, so a top on a shared boundary
                ' goes to the earlier child.
                For Each ele As System.Windows.UIElement In Me.DesignUICanvas.Children
                    If TypeOf ele Is DesignUISubArea Then
                        If objTop >= Canvas.GetTop(ele) And objTop <= Canvas.GetTop(ele) + CType(ele, DesignUISubArea).ActualHeight Then
                            uisa = CType(ele, DesignUISubArea)
                            Exit For
                        End If
                    End If
                Next

                If Not uisa Is Nothing Then
                    ' The old sub-area has to be looked up before OwnerCanvas is reassigned below,
                    ' because it is found by the current owner's name.
                    Dim OldSubArea As SubArea = ReportShared.FindSubArea(Me.Design, CType(duio.OwnerCanvas, DesignUISubArea).Name)
                    Dim NewSubArea As SubArea = ReportShared.FindSubArea(Me.Design, uisa.Name)
                    OldSubArea.DisplayObjects.Remove(duio.DisplayObject)
                    NewSubArea.DisplayObjects.Add(duio.DisplayObject)
                    duio.OwnerCanvas = uisa
                    'Update Node Explorer.
                    Dim uin As Infragistics.Win.UltraWinTree.UltraTreeNode = Me.UiElementExplorer.AddNode(duio.DisplayObject, NewSubArea, duio.DisplayObject.DisplayObjectType.ToString)
                    ' A field moved into a sub-area owned directly by the top-level design canvas
                    ' is evaluated at WriteReport; otherwise it is set to GenerateReport only when
                    ' its old sub-area's parent is the InsightReport, and left unchanged in other
                    ' cases.
                    If TypeOf duio.DisplayObject Is BaseField Then
                        If TypeOf (uisa.OwnerCanvas) Is ReportDesignControls.DesignUICanvas Then
                            CType(duio.DisplayObject, BaseField).EvaluateDuring = ReportStageEnum.WriteReport
                        Else
                            If TypeOf OldSubArea.Parent Is InsightReport Then
                                CType(duio.DisplayObject, BaseField).EvaluateDuring = ReportStageEnum.GenerateReport
                            End If
                        End If
                    End If
                End If
            End If
            ' Offsets are measured from the owner edge the element is aligned to: top-aligned with
            ' element top 230 and owner top 200 gives VertOffset 30; otherwise the bottoms are
            ' compared.
            If SelectedObject.VerticalAlignment = System.Windows.VerticalAlignment.Top Then
                duio.DisplayObject.VertOffset = CShort(Canvas.GetTop(duio) - Canvas.GetTop(duio.OwnerCanvas))
            Else
                duio.DisplayObject.VertOffset = CShort(Canvas.GetBottom(duio) - Canvas.GetBottom(duio.OwnerCanvas))
            End If
            If SelectedObject.HorizontalAlignment = System.Windows.HorizontalAlignment.Left Then
                duio.DisplayObject.HorizOffset = CShort(Canvas.GetLeft(duio) - Canvas.GetLeft(duio.OwnerCanvas))
            Else
                ' Right alignment measures against the owner's right edge expressed as a
                ' Canvas.Right value: with canvas width 1000, owner left 100 and width 600, the
                ' owner's right gap is 300, so an element at Right 320 gets HorizOffset 20.
                duio.DisplayObject.HorizOffset = CShort(Canvas.GetRight(duio) - (Me.DesignUICanvas.ActualWidth - (Canvas.GetLeft(duio.OwnerCanvas) + duio.OwnerCanvas.Width)))
            End If
            duio.DisplayObject.Width = CShort(duio.Width)
            duio.DisplayObject.Height = CShort(duio.Height)

            Select Case duio.DisplayObject.DisplayObjectType
                Case DisplayObjectTypeEnum.Shape
                    Dim rpsh As BasicShape = CType(duio.DisplayObject, BasicShape)
                    ' A shape records its current owner as its bottom sub-area and its
                    ' top-relative offset as BottomVertOffset, which FindBottomAreaOfShape may
                    ' replace below.
                    rpsh.BottomSubArea = CType(duio.OwnerCanvas, DesignUISubArea).Name
                    rpsh.BottomVertOffset = CInt(objTop - Canvas.GetTop(duio.OwnerCanvas))

                    ' E.g. owner top 200 and Height 100 with a shape at top 250 and height 80
                    ' gives a bottom of 330, past 300, so the shape is re-anchored using that
                    ' bottom coordinate.
                    If objTop + duio.Height > Canvas.GetTop(duio.OwnerCanvas) + duio.OwnerCanvas.Height Then
                        'We will reanchor the shape
                        FindBottomAreaOfShape(CInt(objTop + duio.Height), rpsh)
                    End If


                    ' Charts also resize the hosted chart control to the element's new size; other
                    ' shape types need no extra step.
                    If rpsh.ShapeType = ReportTypes.ShapeTypeEnum.Chart Then
                        'Ok lets resize the chart.
                        duio.ChartControl.Width = duio.Width
                        duio.ChartControl.Height = duio.Height
                    End If
                    'Other shapes like lines, rectangle etc.

                Case DisplayObjectTypeEnum.LocalField
                    ' Local, formula and special fields redisplay their Name in the element's text
                    ' block.
                    Dim lf As LocalField = CType(duio.DisplayObject, LocalField)
                    duio.TextBlockControl.Text = lf.Name

                Case DisplayObjectTypeEnum.FormulaField


                    Dim lf As FormulaField = CType(duio.DisplayObject, FormulaField)
                    duio.TextBlockControl.Text = lf.Name

                Case DisplayObjectTypeEnum.SpecialField
                    Dim lf As SpecialField = CType(duio.DisplayObject, SpecialField)
                    duio.TextBlockControl.Text = lf.Name

                Case DisplayObjectTypeEnum.FormControl
                    ' Form controls refresh their displayed attributes through
                    ' SetObjectAttributes.
                    duio.SetObjectAttributes()

            End Select

        ElseIf TypeOf SelectedObject Is DesignUISubArea Then
            Dim duio As DesignUISubArea = CType(SelectedObject, DesignUISubArea)
            ' The model sub-area is found by the UI sub-area's name, its new height is stored, and
            ' LoadDesign rebuilds the layout from the model.
            Dim sa As SubArea = ReportShared.FindSubArea(Me.Design, duio.Name)
            sa.Height = CShort(duio.Height)
            Me.LoadDesign()
        End If

    End Sub

    ''' <summary>
    ''' Lays out one band at vPagePosition and returns the height it used. It creates a band map
    ''' (nested in the parent map when one is given), a header area, then either the first child
    ''' band recursively or the first detail, then the footer, advancing the position past each.
    ''' Only ChildBands(0) or Details(0) is laid out, with child bands taking priority. The owner
    ''' canvas is sized to the total, and the band map is told about the header and footer areas.
    ''' </summary>
    Protected Friend Function ProcessBands(ByVal vPagePosition As Int16, ByVal OwnerCanvas As Canvas, ByVal ParentSectionMap As DesignUIMap, ByVal BandMapTop As Int16, _
                                            ByVal ParentNode As Infragistics.Win.UltraWinTree.UltraTreeNode, ByVal Indent As Integer, ByVal Band As Band) As Int16
        ' startingPos anchors the band's top so returns and nested offsets are relative: starting
        ' at 100 with a 30 header, 50 detail and 20 footer ends at 200 and returns 100.
        Dim startingPos As Int16 = vPagePosition 'The starting point of things - Ending point is vPagePosition
        Dim duim As DesignUIMap
        If ParentSectionMap IsNot Nothing Then
            'We build sub bandmap
            duim = CreateBandMap(ParentSectionMap, OwnerCanvas, BandMapTop, CShort(Indent))
        Else
            duim = CreateBandMap(Me.DesignUICanvas, Me.DesignUICanvas, vPagePosition, CShort(Indent))
        End If
        Dim duis As DesignUIArea = CreateReportAreaCanvas(vPagePosition, OwnerCanvas, ParentNode, Band.Header, Band.Name)
        Canvas.SetLeft(duis, Design.LeftMargin + Me.DesignUICanvas.PageXOffset)
        Canvas.SetTop(duis, vPagePosition)
        vPagePosition += CShort(duis.Height)
        'Get Details

        'Normally mutliple childbands and details are not present.
        'While Bands can be nested within bands and details
        'Details can only be nested 1 level deep.
        'In which case it is awkward to handle both 
        'Therefore prioritise presence of child band (recursion required)
        'or details.

        If Band.ChildBands.Count <> 0 Then
            'Band may be nested within other bands and/or details.
            'Therefore better to extract using recusion.
            Dim CurrentBand As New DesignUIBand(Me.DesignUICanvas, OwnerCanvas, Band.ChildBands(0))
            Canvas.SetLeft(CurrentBand, Design.LeftMargin + Me.DesignUICanvas.PageXOffset)
            Canvas.SetTop(CurrentBand, vPagePosition)
            Dim ChildParentNode As Infragistics.Win.UltraWinTree.UltraTreeNode = Me.UiElementExplorer.AddNode(Band.ChildBands(0), ParentNode, "Band")
            ' The recursive call returns only the child band's height, which is added to the
            ' absolute position; BandMapTop is the child's offset within this band, e.g. 30 after
            ' a 30-pixel header.
            vPagePosition += ProcessBands(vPagePosition, CurrentBand, duim, CShort(vPagePosition - startingPos), ChildParentNode, Indent + 1, Band.ChildBands(0))
        ElseIf Band.Details.Count <> 0 Then
            'Tis a detail as we are not below depth limit
            Indent += 1
            Dim duis2 As DesignUIArea = CreateReportAreaCanvas(vPagePosition, OwnerCanvas, ParentNode, Band.Details(0), Band.Name)
            Canvas.SetLeft(duis2, Design.LeftMargin + Me.DesignUICanvas.PageXOffset)
            Canvas.SetTop(duis2, vPagePosition)
            ' The detail's map is placed 20 from the left inside the band map at the detail's
            ' offset within the band; its third argument is PageXOffset less 20 per indent level,
            ' using Indent as raised above, the same formula CreateBandMap uses.
            Dim duim2 As DesignUIMap = New DesignUIMap(CType(duim, Canvas), OwnerCanvas, CShort(Me.DesignUICanvas.PageXOffset - Indent * 20), Band.Details(0).Height, duis2)
            Canvas.SetLeft(duim2, 20)
            Canvas.SetTop(duim2, vPagePosition - startingPos)
            ' The detail advances by the model's Details(0).Height, while header and footer
            ' advance by their created canvases' Height.
            vPagePosition += Band.Details(0).Height
        End If

        Dim duisf As DesignUIArea = CreateReportAreaCanvas(vPagePosition, OwnerCanvas, ParentNode, Band.Footer, Band.Name)
        Canvas.SetLeft(duisf, Design.LeftMargin + Me.DesignUICanvas.PageXOffset)
        Canvas.SetTop(duisf, vPagePosition)
        vPagePosition += CShort(duisf.Height)
        ' The owner canvas's height becomes the band's total, e.g. 100 in the example above.
        OwnerCanvas.Height = CShort(vPagePosition - startingPos)
        duim.UpdateSubSections(CShort(vPagePosition - startingPos), duis, duisf)
        Return CShort(vPagePosition - startingPos)
    End Function

    ''' <summary>
    ''' Creates a band map at Top on the parent canvas. Its third constructor argument is
    ''' PageXOffset less 20 per indent level, e.g. 100 and indent 2 give 60, and its last is the
    ''' section canvas's current Height. A map at indent 1 sits 5 from the left; any other indent
    ''' puts it at 20.
    ''' </summary>
    Protected Friend Function CreateBandMap(ByVal ParentCanvas As Canvas, ByVal ReportSectionCanvas As Canvas, ByVal Top As Int16, ByVal Indent As Int16) As DesignUIMap
        Dim duim As DesignUIMap = New DesignUIMap(ParentCanvas, _
                                                  ReportSectionCanvas, CShort(Me.DesignUICanvas.PageXOffset - Indent * 20), CShort(ReportSectionCanvas.Height))
        If Indent = 1 Then
            Canvas.SetLeft(duim, 5)
        Else
            Canvas.SetLeft(duim, 20)
        End If
        Canvas.SetTop(duim, Top)
        Return duim
    End Function

    ''' <summary>
    ''' Creates the design canvas for one header, detail or footer area at vPagePosition, stores it
    ''' as Area.DesignUIElement, adds an explorer node under ParentNode and fills it with the area's
    ''' sub-areas, then the template's sub-areas when TemplateArea is given.
    ''' </summary>
    Protected Friend Function CreateReportAreaCanvas(ByVal vPagePosition As Int16, ByVal OwnerCanvas As Canvas, _
                                                    ByVal ParentNode As Infragistics.Win.UltraWinTree.UltraTreeNode, _
                                                    ByVal Area As AreaBase, ByVal SegmentName As String, _
                                                    Optional ByVal TemplateArea As AreaBase = Nothing) As DesignUIArea
        Dim ctlname As String = ""
        Dim addheight As Integer = 0
        If TemplateArea IsNot Nothing Then addheight = TemplateArea.Height
        ' An unnamed area is named from the segment and its kind, e.g. segment "Orders" yields
        ' "Orders_Header"; any area that is neither Header nor Detail is treated as a footer. The
        ' name is set on the model object, so later calls keep it.
        If Area.Name = "" Then
            If TypeOf (Area) Is Header Then
                Area.Name = SegmentName + "_" + "Header"
            ElseIf TypeOf (Area) Is Detail Then
                Area.Name = SegmentName + "_" + "Detail"
            Else
                Area.Name = SegmentName + "_" + "Footer"
            End If
        End If
        'Adjust the height for the child templates - they always sit on top
        If TypeOf (Area) Is Header Then
            ctlname = "Header"
        ElseIf TypeOf (Area) Is Detail Then
            ctlname = "Detail"
        Else
            ctlname = "Footer"
        End If
        ' Height is the area's own height plus the template's, e.g. 40 plus a 25-pixel template
        ' gives 65; visibility is evaluated with Nothing for both arguments, and the width is the
        ' design's UseableWidth.
        Dim duis2 As DesignUIArea = New DesignUIArea(Me.DesignUICanvas, OwnerCanvas, Area.Name, Area.Visible(Nothing, Nothing), Area.Height + addheight)
        duis2.Width = Me.Design.UseableWidth
        Area.DesignUIElement = duis2
        Canvas.SetTop(duis2, vPagePosition)
        Canvas.SetLeft(duis2, Design.LeftMargin + Me.DesignUICanvas.PageXOffset)
        Dim uin As Infragistics.Win.UltraWinTree.UltraTreeNode = Me.UiElementExplorer.AddNode(Area, ParentNode, ctlname)
        AddAreaSubAreas(Area, duis2, vPagePosition, duis2, uin)
        If TemplateArea IsNot Nothing Then AddAreaSubAreas(TemplateArea, duis2, vPagePosition, duis2, uin)
        Return duis2
    End Function

#End Region

End Class
