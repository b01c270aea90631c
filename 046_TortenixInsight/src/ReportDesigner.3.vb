' Hosts a WPF report design surface inside a Windows Forms designer control and turns
' keyboard-style commands into edits of the report model. Zoom commands adjust ZoomFactor. Nudge,
' delete and select-all commands walk DesignUICanvas.SelectedObjects, change each element's
' offsets or owning SubArea, and then resync through UpdateDesignElement or a full LoadDesign.
' Undo and Redo rebuild the design from serialised snapshots in UndoList, indexed by UndoPosition,
' and restore images from UndoImageList. Canvas and property-grid events keep the property grid,
' the element explorer and the canvas selection showing the same report elements.
Imports Tortenix.Framework.Connector
Imports Tortenix.Framework.Interfaces
Imports Tortenix.Framework.CoreV4.Business
Imports Tortenix.Framework.Data
Imports System.Windows.Controls
Imports Tortenix.Framework.DataObject
Imports System.Data.SqlClient
Imports Tortenix.Insight.ReportObjects
Imports System.Windows.Forms.Integration
Imports Tortenix.Insight.ReportDesignControls
Imports Tortenix.Framework.CoreV4.Interfaces
Imports Tortenix.Framework.CoreV4.Messaging

Partial Public Class ReportDesigner
    Inherits System.Windows.Forms.UserControl

#Region "Public Methods"

    Protected Friend Sub SetZoom(ByVal ZoomFactorSetting As String)

        Try
            ' Drops the last character, such as a percent sign, and reads the number from the
            ' rest, so "150%" gives 150. Val reads leading digits, so text with no number gives 0.
            ' An empty string makes Mid throw on the length of -1, and the catch then leaves
            ' ZoomFactor unchanged.
            ZoomFactor = Val(Mid(ZoomFactorSetting, 1, ZoomFactorSetting.Length - 1))
        Catch ex As Exception
        End Try

    End Sub

    Protected Friend Sub ZoomIn()

        ' Steps of 10 up to a ceiling: from 990 the factor reaches 1000, and further calls leave
        ' it there.
        If ZoomFactor < 1000 Then
            ZoomFactor = ZoomFactor + 10
        End If

    End Sub

    Protected Friend Sub ZoomOut()

        ' Steps of 10 down to a floor: from 60 the factor reaches 50, and further calls leave it
        ' there.
        If ZoomFactor > 50 Then
            ZoomFactor = ZoomFactor - 10
        End If

    End Sub

#End Region

#Region "Private Methods"

    Private Sub AddCanvas(ByVal pnlHost As System.Windows.Forms.Panel)
        'object to host the UIElement (WPF native design canvas made up of several custom UIElements)
        Dim ehost As New System.Windows.Forms.Integration.ElementHost
        ehost.CausesValidation = False
        ehost.Location = New System.Drawing.Point(0, 0)
        ehost.Name = "wpfElementHost"
        ' The fixed size is only the starting size, because Dock is set to Fill once the host has
        ' been added to the panel.
        ehost.Size = New System.Drawing.Size(654, 711)
        InboxControlStyler1.SetStyleSettings(ehost, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[False]))
        ehost.TabIndex = 13
        ' The new DesignSurface becomes the child. It is cast back below so its canvas events can
        ' be wired.
        ehost.Child = New DesignSurface
        ehost.Anchor = AnchorStyles.Top Or AnchorStyles.Left
        pnlHost.Controls.Add(ehost)
        ' Fill docking makes the host follow the panel's size. The Resize handler below then
        ' adjusts the WPF content.
        ehost.Dock = DockStyle.Fill

        'need to handle changing size of host window to modify the WPF control which
        '  (by default) auto sizes with the ElementHost control.
        AddHandler pnlHost.Resize, AddressOf pnlHost_Resize
        Dim wpfUIControl As DesignSurface = DirectCast(ehost.Child, DesignSurface)

        ' Routes selection, change, drop, in-place text editing and mouse-over notifications from
        ' the WPF canvas into this designer.
        AddHandler wpfUIControl.DesignUICanvas.UIElementSelected, AddressOf Me.DesignUICanvas_UIElementSelected
        AddHandler wpfUIControl.DesignUICanvas.UIElementChanged, AddressOf Me.DesignUICanvas_UIElementChanged
        AddHandler wpfUIControl.DesignUICanvas.UIElementAboutToChange, AddressOf Me.DesignUICanvas_UIElementAboutToChange
        AddHandler wpfUIControl.DesignUICanvas.UIElementDropped, AddressOf Me.DesignUICanvas_UIElementDropped
        AddHandler wpfUIControl.DesignUICanvas.UIElementDroppedIntoText, AddressOf Me.DesignUICanvas_UIElementDroppedIntoText
        AddHandler wpfUIControl.DesignUICanvas.RequestEditText, AddressOf Me.DesignUICanvas_RequestEditText
        AddHandler wpfUIControl.DesignUICanvas.CompleteEditText, AddressOf Me.DesignUICanvas_CompleteEditText
        AddHandler wpfUIControl.DesignUICanvas.UIElementMouseOver, AddressOf Me.DesignUICanvas_UIElementMouseOver

    End Sub

    ''' <summary>
    ''' Only display objects are deleted. Selected areas, subareas, bands and the report itself are
    ''' skipped. Each deleted object is removed in three places: the canvas, the explorer tree and
    ''' its SubArea in the model.
    ''' </summary>
    Private Sub DeleteObject()

        'Delete the object we are currently on
        For Each element In DesignUICanvas.SelectedObjects
            'Display object selected
            If TypeOf (element) Is DesignUIDisplayObject Then
                ' The owning SubArea is found by the name of the element's OwnerCanvas, so that
                ' canvas must be a DesignUISubArea for the cast to succeed.
                Dim displayobject As DesignUIDisplayObject = DirectCast(element, DesignUIDisplayObject)
                'Remove wpf UI Element from canvas
                DesignUICanvas.Children.Remove(element)
                'remove node from tree
                UiElementExplorer.RemoveNode(displayobject.DisplayObject)

                'I think we should have the same procedure i.e. element.delete() as well.
                Dim subArea As SubArea = ReportShared.FindSubArea(Me.Design, DirectCast(element.OwnerCanvas, DesignUISubArea).Name)
                subArea.DisplayObjects.Remove(displayobject.DisplayObject)
            End If

        Next
        ' The grid is refreshed and the design marked modified once, after every deletion is done.
        UIElementPropertyGrid.RefreshPropertyGrid()
        SetModified()

    End Sub

    ''' <summary>
    ''' Moves each selected display object left by NudgeAmount. What "left" means depends on the
    ''' alignment: a left-aligned offset is measured from the left margin and shrinks, while a
    ''' right-aligned offset is measured from the right margin and grows.
    ''' </summary>
    Private Sub NudgeLeft()

        For Each element In DesignUICanvas.SelectedObjects
            If TypeOf (element) Is DesignUIDisplayObject Then
                Dim displayobject As DesignUIDisplayObject = DirectCast(element, DesignUIDisplayObject)
                If displayobject.DisplayObject.HorizontalAlignment = Windows.HorizontalAlignment.Left Then

                    ' The strict test means an offset equal to the nudge amount is not moved, so
                    ' the object stays clear of the left margin.
                    If displayobject.DisplayObject.HorizOffset > NudgeAmount() Then
                        displayobject.DisplayObject.HorizOffset -= NudgeAmount()
                        ' Canvas X is left margin plus page offset plus HorizOffset. With
                        ' LeftMargin 20, PageXOffset 30 and HorizOffset 15 nudged by 5, the offset
                        ' becomes 10 and Left becomes 60.
                        System.Windows.Controls.Canvas.SetLeft(displayobject, Me.DesignUICanvas.Design.LeftMargin + Me.DesignUICanvas.PageXOffset + displayobject.DisplayObject.HorizOffset)
                    End If
                Else
                    ' Stops the object's left edge from passing the usable page width, which is
                    ' page width minus both margins minus the object's own width.
                    If displayobject.DisplayObject.HorizOffset < Design.PageWidth - Design.RightMargin - Design.LeftMargin - displayobject.DisplayObject.Width Then
                        displayobject.DisplayObject.HorizOffset += NudgeAmount()
                        ' Right is the distance from the canvas's right edge. With canvas width
                        ' 1000, PageXOffset 100, PageWidth 800, RightMargin 20 and HorizOffset 10,
                        ' Right is 1000 - 900 + 20 + 10 = 130.
                        System.Windows.Controls.Canvas.SetRight(displayobject, DesignUICanvas.Width - (Me.DesignUICanvas.PageXOffset + Design.PageWidth) + Design.RightMargin + displayobject.DisplayObject.HorizOffset)
                    End If
                End If
                ' Copies the new UI position back into the design element so that later nudges
                ' start from current values.
                UpdateDesignElement(element)
            End If
        Next

        SetModified()
        ' The move mask is shifted by the full nudge amount, whether or not the guards above moved
        ' each element.
        DesignUICanvas.ReportUIMoveMask.AdjustMask(CShort(0 - NudgeAmount()), CShort(0))
        DesignUICanvas.ReportUIMoveMask.OutlineSelected()

    End Sub

    ''' <summary>
    ''' Mirrors NudgeLeft: a left-aligned offset grows, and a right-aligned offset shrinks toward
    ''' the right margin.
    ''' </summary>
    Private Sub NudgeRight()

        For Each element In DesignUICanvas.SelectedObjects
            If TypeOf (element) Is DesignUIDisplayObject Then
                Dim displayobject As DesignUIDisplayObject = DirectCast(element, DesignUIDisplayObject)
                If displayobject.DisplayObject.HorizontalAlignment = Windows.HorizontalAlignment.Left Then
                    ' The bound is UseableWidth, tested on the offset plus the nudge. The object's
                    ' own width is not part of this test.
                    If displayobject.DisplayObject.HorizOffset + NudgeAmount() < Me.DesignUICanvas.Design.UseableWidth Then
                        displayobject.DisplayObject.HorizOffset += NudgeAmount()
                        System.Windows.Controls.Canvas.SetLeft(displayobject, Me.DesignUICanvas.Design.LeftMargin + Me.DesignUICanvas.PageXOffset + displayobject.DisplayObject.HorizOffset)
                    End If
                Else
                    ' The test adds the gap between the page and the canvas's right edge to the
                    ' current offset, and nudges only while that sum is positive.
                    If DesignUICanvas.Width - (Me.DesignUICanvas.PageXOffset + Design.PageWidth) + displayobject.DisplayObject.HorizOffset > 0 Then
                        displayobject.DisplayObject.HorizOffset -= NudgeAmount()
                        System.Windows.Controls.Canvas.SetRight(displayobject, DesignUICanvas.Width - (Me.DesignUICanvas.PageXOffset + Design.PageWidth) + Design.RightMargin + displayobject.DisplayObject.HorizOffset)
                    End If
                End If
                UpdateDesignElement(element)
            End If
        Next

        SetModified()
        DesignUICanvas.ReportUIMoveMask.AdjustMask(CShort(NudgeAmount()), CShort(0))
        DesignUICanvas.ReportUIMoveMask.OutlineSelected()

    End Sub

    ''' <summary>
    ''' Vertical position is taken relative to the top of the owning band or subarea canvas. Both
    ''' alignments write the same band-top-plus-offset value, using SetTop or SetBottom.
    ''' </summary>
    Private Sub NudgeUp()

        For Each element In DesignUICanvas.SelectedObjects
            If TypeOf (element) Is DesignUIDisplayObject Then
                Dim displayobject As DesignUIDisplayObject = DirectCast(element, DesignUIDisplayObject)
                ' Canvas.GetTop returns a Double, which is narrowed here to Short. It is rounded,
                ' and a value outside Short range would throw.
                Dim iBandTop As Short = System.Windows.Controls.Canvas.GetTop(displayobject.OwnerCanvas)
                ' The absolute position, band top plus offset, must stay above the nudge amount.
                ' With band top 200, VertOffset 12 and nudge 4, the offset becomes 8 and Top
                ' becomes 208.
                If iBandTop + displayobject.DisplayObject.VertOffset > NudgeAmount() Then
                    displayobject.DisplayObject.VertOffset -= NudgeAmount()
                    If displayobject.DisplayObject.VerticalAlignment = Windows.VerticalAlignment.Top Then
                        System.Windows.Controls.Canvas.SetTop(displayobject, iBandTop + displayobject.DisplayObject.VertOffset)
                    Else
                        System.Windows.Controls.Canvas.SetBottom(displayobject, iBandTop + displayobject.DisplayObject.VertOffset)
                    End If
                End If
                UpdateDesignElement(element)
            End If
        Next

        SetModified()
        DesignUICanvas.ReportUIMoveMask.AdjustMask(CShort(0), CShort(0 - NudgeAmount()))
        DesignUICanvas.ReportUIMoveMask.OutlineSelected()

    End Sub

    Private Sub NudgeDown()

        For Each element In DesignUICanvas.SelectedObjects
            If TypeOf (element) Is DesignUIDisplayObject Then
                Dim displayobject As DesignUIDisplayObject = DirectCast(element, DesignUIDisplayObject)
                Dim iBandTop As Short = System.Windows.Controls.Canvas.GetTop(displayobject.OwnerCanvas)
                ' Movement stops before band top plus offset plus nudge reaches the design's
                ' UseableHeight.
                If iBandTop + displayobject.DisplayObject.VertOffset + NudgeAmount() < Me.DesignUICanvas.Design.UseableHeight Then
                    displayobject.DisplayObject.VertOffset += NudgeAmount()
                    If displayobject.DisplayObject.VerticalAlignment = Windows.VerticalAlignment.Top Then
                        System.Windows.Controls.Canvas.SetTop(displayobject, iBandTop + displayobject.DisplayObject.VertOffset)
                    Else
                        System.Windows.Controls.Canvas.SetBottom(displayobject, iBandTop + displayobject.DisplayObject.VertOffset)
                    End If
                End If
                'MUST be updated, as DesignUIElement has to be upto date for possible further nudges.
                UpdateDesignElement(element)
            End If
        Next

        SetModified()
        DesignUICanvas.ReportUIMoveMask.AdjustMask(CShort(0), CShort(NudgeAmount))
        DesignUICanvas.ReportUIMoveMask.OutlineSelected()

    End Sub

    ''' <summary>
    ''' Grows the subarea that holds the first selected object by one nudge and moves every selected
    ''' display object down by the same amount. The first selected item must be a
    ''' DesignUIDisplayObject, or the cast throws. Only that item's subarea is enlarged.
    ''' </summary>
    Private Sub NudgeDownAndExtend()

        Dim displayobject As DesignUIDisplayObject = DirectCast(DesignUICanvas.SelectedObjects.Item(0), DesignUIDisplayObject)
        Dim subArea As SubArea = DirectCast(displayobject.DisplayObject.Parent, SubArea)
        ' The UI element's height is changed first and then copied into the model's SubArea, so
        ' that LoadDesign below rebuilds with the new height.
        DirectCast(subArea.DesignUIElement, DesignUISubArea).Height += NudgeAmount()
        Dim resultArea As SubArea = ReportShared.FindSubArea(Me.Design, subArea.Name)
        subArea.Height = DirectCast(subArea.DesignUIElement, DesignUISubArea).Height

        'Data isn't replicated across UIElement and object Model which should cause an update. Should be resolved when replicating by reference
        For Each element In DesignUICanvas.SelectedObjects
            If TypeOf (element) Is DesignUIDisplayObject Then
                displayobject = DirectCast(element, DesignUIDisplayObject)
                Dim iBandTop As Short = System.Windows.Controls.Canvas.GetTop(displayobject.OwnerCanvas)
                ' Uses the same UseableHeight bound as NudgeDown. UpdateDesignElement is not
                ' called here because LoadDesign rebuilds the canvas from the model's offsets.
                If iBandTop + displayobject.DisplayObject.VertOffset + NudgeAmount() < Me.DesignUICanvas.Design.UseableHeight Then
                    displayobject.DisplayObject.VertOffset += NudgeAmount()
                    If displayobject.DisplayObject.VerticalAlignment = Windows.VerticalAlignment.Top Then
                        System.Windows.Controls.Canvas.SetTop(displayobject, iBandTop + displayobject.DisplayObject.VertOffset)
                    Else
                        System.Windows.Controls.Canvas.SetBottom(displayobject, iBandTop + displayobject.DisplayObject.VertOffset)
                    End If
                End If
            End If
        Next

        SetModified()
        ' Rebuilds the whole canvas from the model, so the band height and the offsets changed
        ' above both appear on screen.
        LoadDesign()
        DesignUICanvas.ReportUIMoveMask.AdjustMask(CShort(0), CShort(NudgeAmount()))
        DesignUICanvas.ReportUIMoveMask.OutlineSelected(, True)

    End Sub

    ''' <summary>
    ''' Reverse of NudgeDownAndExtend: shrinks the first selected object's subarea by one nudge and
    ''' moves the selected objects up.
    ''' </summary>
    Private Sub NudgeUpAndReduce()

        Dim displayobject As DesignUIDisplayObject = DirectCast(DesignUICanvas.SelectedObjects.Item(0), DesignUIDisplayObject)
        Dim subArea As SubArea = DirectCast(displayobject.DisplayObject.Parent, SubArea)
        DirectCast(subArea.DesignUIElement, DesignUISubArea).Height -= NudgeAmount()
        Dim resultArea As SubArea = ReportShared.FindSubArea(Me.Design, subArea.Name)
        subArea.Height = DirectCast(subArea.DesignUIElement, DesignUISubArea).Height

        'Data isn't replicated across UIElement and object Model which should cause an update. Should be resolved when replicating by reference
        For Each element In DesignUICanvas.SelectedObjects
            If TypeOf (element) Is DesignUIDisplayObject Then
                displayobject = DirectCast(element, DesignUIDisplayObject)
                Dim iBandTop As Short = System.Windows.Controls.Canvas.GetTop(displayobject.OwnerCanvas)
                ' Unlike NudgeUp, this test uses the offset inside the band, not the absolute
                ' position. With VertOffset 4 and nudge 4 the object moves to 0, and with
                ' VertOffset 3 it stays put.
                If displayobject.DisplayObject.VertOffset >= NudgeAmount() Then
                    displayobject.DisplayObject.VertOffset -= NudgeAmount()
                    If displayobject.DisplayObject.VerticalAlignment = Windows.VerticalAlignment.Top Then
                        System.Windows.Controls.Canvas.SetTop(displayobject, iBandTop + displayobject.DisplayObject.VertOffset)
                    Else
                        System.Windows.Controls.Canvas.SetBottom(displayobject, iBandTop + displayobject.DisplayObject.VertOffset)
                    End If
                End If
            End If
        Next

        SetModified()
        LoadDesign()
        DesignUICanvas.ReportUIMoveMask.AdjustMask(CShort(0), CShort(0 - NudgeAmount()))
        DesignUICanvas.ReportUIMoveMask.OutlineSelected(, True)
    End Sub

#Region "Undo Redo"

    ''' <summary>
    ''' UndoPosition is a 1-based index of the current snapshot in UndoList, so the snapshot is read
    ''' at UndoPosition - 1. Position 1 is the earliest state, so undo stops there. For example,
    ''' with three snapshots at position 3, undo moves to position 2 and reads UndoList(1).
    ''' </summary>
    Private Sub Undo()

        If UndoList.Count = 0 Or UndoPosition <= 1 Then
            Exit Sub
        End If

        UndoPosition -= 1
        Dim sData As String = UndoList(UndoPosition - 1)

        'Uses the same method as when a report is selected from the Open Report dialog.
        Dim serialiser As New ReportSerialiser()
        ' Template designs are simply cleared. Other reports need their images restored before the
        ' snapshot is read.
        If Me.Design.isTemplate() Then
            Me.DesignUICanvas.Design.Clear()
        Else
            'need to find the relevant undo image lists to store the available images in at this point in time
            Dim AvailableImagesDictionary As Dictionary(Of String, ReportImage) = Nothing
            ' Takes the image set stored at the highest key that is not above the new position.
            ' This relies on the keys being enumerated in ascending order, and at least one key
            ' must qualify or the loop below has no dictionary to read.
            For Each key In UndoImageList.Keys
                If key <= UndoPosition Then
                    AvailableImagesDictionary = UndoImageList.Item(key)
                Else
                    Exit For
                End If
            Next
            'clear the design, but don't clear the undo/redo history
            Me.DesignUICanvas.Design.Clear()
            'then add back the available images from the right point in time from the undo list
            For Each sImageName In AvailableImagesDictionary.Keys
                Me.DesignUICanvas.Design.asReport().AvailableImages.Add(sImageName, AvailableImagesDictionary.Item(sImageName))
            Next
        End If
        ' Loads the snapshot into the model. PopulateImageList and LoadDesign then rebuild the
        ' image list and the canvas from it.
        serialiser.ReadFromUndoList(Me.Design, sData)
        PopulateImageList()
        LoadDesign()

        ' Modified is raised directly here, not through SetModified, which the other commands in
        ' this file call.
        RaiseEvent Modified(Me, New System.EventArgs())

    End Sub

    Private Sub Redo()

        ' Redo is possible only while a later snapshot exists. For example, at position 2 of 3 it
        ' moves to position 3 and reads UndoList(2).
        If UndoPosition >= UndoList.Count Then
            Exit Sub
        End If
        UndoPosition += 1
        Dim sData As String = UndoList(UndoPosition - 1)

        'Uses the same method as when a report is selected from the Open Report dialog.
        Dim serialiser As New ReportSerialiser()
        If Me.Design.isTemplate() Then
            Me.DesignUICanvas.Design.Clear()
        Else
            'need to find the relevant undo image lists to store the available images in at this point in time
            Dim AvailableImagesDictionary As Dictionary(Of String, ReportImage) = Nothing
            ' Image lookup and restore work exactly as in Undo, for the new position.
            For Each key In UndoImageList.Keys
                If key <= UndoPosition Then
                    AvailableImagesDictionary = UndoImageList.Item(key)
                Else
                    Exit For
                End If
            Next
            'clear the design, but don't clear the undo/redo history
            Me.DesignUICanvas.Design.Clear()
            'then add back the available images from the right point in time from the undo list
            For Each sImageName In AvailableImagesDictionary.Keys
                Me.DesignUICanvas.Design.asReport().AvailableImages.Add(sImageName, AvailableImagesDictionary.Item(sImageName))
            Next
        End If
        serialiser.ReadFromUndoList(Me.Design, sData)
        PopulateImageList()
        LoadDesign()

        RaiseEvent Modified(Me, New System.EventArgs())

    End Sub

#End Region

    ''' <summary>
    ''' Only the first selected item decides the scope. A selected subarea becomes a selection of
    ''' all its display objects, and a selected area becomes a selection of all display objects in
    ''' all its subareas. The old selection is cleared in both cases.
    ''' </summary>
    Private Sub SelectAllInArea()

        If Me.DesignUICanvas.SelectedObjects.Count > 0 Then
            If TypeOf (Me.DesignUICanvas.SelectedObjects(0)) Is DesignUISubArea Then

                Dim sa As SubArea = ReportShared.FindSubArea(Design, Me.DesignUICanvas.SelectedObjects(0).Name)
                Me.DesignUICanvas.SelectedObjects.Clear()
                For Each uio As DisplayObject In sa.DisplayObjects
                    ' Each element's Selected flag is set and it is added to the canvas list, so
                    ' the visual state and the selection list agree.
                    DirectCast(uio.DesignUIElement, DesignUIBase).Selected = True
                    Me.DesignUICanvas.SelectedObjects.Add(uio.DesignUIElement)
                Next
                ' Calls the selection handler directly so the property grid and the
                ' SelectedObjectsChanged listeners see the new selection.
                DesignUICanvas_UIElementSelected(Me, New DesignUICanvas_UIElementSelected_EventArgs(Me.DesignUICanvas.SelectedObjects, Me.DesignUICanvas.SelectedObjectsCommonClassType, Me.DesignUICanvas.SelectedObjectsCommonDisplayObjectType))
            ElseIf TypeOf (Me.DesignUICanvas.SelectedObjects(0)) Is DesignUIArea Then

                Dim area As AreaBase = ReportShared.FindArea(Design, Me.DesignUICanvas.SelectedObjects(0).Name)
                Me.DesignUICanvas.SelectedObjects.Clear()
                For Each subarea As SubArea In area.SubAreas
                    For Each uio As DisplayObject In subarea.DisplayObjects
                        DirectCast(uio.DesignUIElement, DesignUIBase).Selected = True
                        Me.DesignUICanvas.SelectedObjects.Add(uio.DesignUIElement)
                    Next
                    ' This call sits inside the subarea loop, so the grid is redisplayed after
                    ' each subarea with the selection gathered so far.
                    DesignUICanvas_UIElementSelected(Me, New DesignUICanvas_UIElementSelected_EventArgs(Me.DesignUICanvas.SelectedObjects, Me.DesignUICanvas.SelectedObjectsCommonClassType, Me.DesignUICanvas.SelectedObjectsCommonDisplayObjectType))
                Next

            End If

        End If

    End Sub

    ''' <summary>
    ''' Opens the canvas's in-place text editor over the one selected display object. Nothing
    ''' happens if the selection holds more than one item or is not a display object.
    ''' </summary>
    Private Sub EditText()

        If (DesignUICanvas.SelectedObjects.Count = 1) Then

            If TypeOf (DesignUICanvas.SelectedObjects.Item(0)) Is DesignUIDisplayObject Then
                Dim displayobject As Tortenix.Insight.ReportDesignControls.DesignUIDisplayObject = DirectCast(DesignUICanvas.SelectedObjects.Item(0), DesignUIDisplayObject)
                ' The Field value is assigned to a TextField with an implicit conversion, so this
                ' relies on the selected object's field being a TextField.
                Dim textField As TextField = displayobject.Field
                Dim editTextLeft As Integer
                If (textField.HorizontalAlignment = System.Windows.HorizontalAlignment.Left) Then
                    ' Left-aligned fields use the same X formula as the nudge methods.
                    ' Right-aligned fields are measured back from the canvas width using the
                    ' offset, the field width and the left margin.
                    editTextLeft = DesignUICanvas.Design.LeftMargin + DesignUICanvas.PageXOffset + textField.HorizOffset
                Else
                    editTextLeft = Me.DesignUICanvas.Width - textField.HorizOffset - textField.Width - Me.DesignUICanvas.Design.LeftMargin
                End If

                Dim editTextTop As Integer = System.Windows.Controls.Canvas.GetTop(displayobject)
                Dim editTextWidth As Integer = displayobject.Width
                ' Gives the editor a minimum height of 20, so a 14-high object gets a 20-high edit
                ' box.
                Dim editTextHeight As Integer = IIf(displayobject.Height < 20, 20, displayobject.Height)
                DesignUICanvas.ShowEditText(editTextLeft, editTextTop, editTextWidth, editTextHeight, displayobject.TextBlockControl.Text, displayobject)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same placement as EditText, but the selected object's field is taken as a
    ''' TextBoxFormControl.
    ''' </summary>
    Private Sub EditTextBox()

        If (DesignUICanvas.SelectedObjects.Count = 1) Then

            If TypeOf (DesignUICanvas.SelectedObjects.Item(0)) Is DesignUIDisplayObject Then
                Dim displayobject As Tortenix.Insight.ReportDesignControls.DesignUIDisplayObject = DirectCast(DesignUICanvas.SelectedObjects.Item(0), DesignUIDisplayObject)
                Dim textField As TextBoxFormControl = displayobject.Field
                Dim editTextLeft As Integer
                If (textField.HorizontalAlignment = System.Windows.HorizontalAlignment.Left) Then
                    editTextLeft = DesignUICanvas.Design.LeftMargin + DesignUICanvas.PageXOffset + textField.HorizOffset
                Else
                    editTextLeft = Me.DesignUICanvas.Width - textField.HorizOffset - textField.Width - Me.DesignUICanvas.Design.LeftMargin
                End If
                Dim editTextTop As Integer = System.Windows.Controls.Canvas.GetTop(displayobject)
                Dim editTextWidth As Integer = displayobject.Width
                Dim editTextHeight As Integer = IIf(displayobject.Height < 20, 20, displayobject.Height)
                DesignUICanvas.ShowEditText(editTextLeft, editTextTop, editTextWidth, editTextHeight, displayobject.TextBlockControl.Text, displayobject)
            End If
        End If

    End Sub

#Region "Event handlers"
    ''' <summary>
    ''' Fields with a UI element have their visuals updated in place. Other element types either
    ''' repopulate the field explorer, when DataMember changed, or force a full repaint.
    ''' </summary>
    Private Sub UIElementPropertyGrid_PropertyModified(ByVal sender As Object, ByVal e As UIElementPropertyGrid_Modified_EventArgs) Handles UIElementPropertyGrid.PropertyModified

        Dim RepaintDesign As Boolean = False
        For Each element As ReportElement In e.ReportElements
            If TypeOf element Is BaseField Then
                With DirectCast(DirectCast(element, BaseField), BaseField)
                    If Not .DesignUIElement Is Nothing Then
                        DirectCast(.DesignUIElement, DesignUIDisplayObject).SetObjectAttributes()
                    End If
                End With
            Else
                If e.PropertyName = "DataMember" Then
                    PopulateFieldExplorer()
                Else
                    RepaintDesign = True
                End If
            End If

        Next

        Select Case e.PropertyName
            ' Position and alignment changes move elements between coordinate systems, so they
            ' force a rebuild even for fields.
            Case "HorizOffset", "VertOffset", "HorizontalAlignment", "VerticalAlignment" 'Refresh design.
                RepaintDesign = True
            Case Else

        End Select

        If RepaintDesign Then
            ' After LoadDesign rebuilds the canvas, the grid is shown again with the same
            ' elements. Both branches mark the design modified.
            LoadDesign()
            SetModified()
            UIElementPropertyGrid.Display(e.ReportElements)
        Else
            SetModified()
        End If


    End Sub

    ''' <summary>
    ''' Display element property in grid and select same element on design surface
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub UIElementExplorer_ReportItemSelected(ByVal sender As Object, ByVal e As DesignUIElementExplorer_ReportItemSelected_EventArgs) Handles UiElementExplorer.UIElementSelected

        ' Template elements are ignored, so they are neither shown in the grid nor selected on the
        ' canvas.
        If Not e.ReportElement.TemplateElement Then

            UIElementPropertyGrid.Display(e.ReportElement)
            DesignUICanvas.SelectUIElement(e.ReportElement.DesignUIElement)

        End If

    End Sub

    Private Sub DesignUICanvas_UIElementSelected(ByVal sender As Object, ByVal e As DesignUICanvas_UIElementSelected_EventArgs)

        ' An empty selection leaves the grid, the event and the focus unchanged.
        If e.SelectedObjects.Count <> 0 Then

            ' Builds an array parallel to SelectedObjects. Display objects, reports and bands give
            ' their model element directly, while subareas and areas are looked up in the design
            ' by name.
            Dim elements(e.SelectedObjects.Count - 1) As ReportElement
            For i = 0 To e.SelectedObjects.Count - 1

                If TypeOf e.SelectedObjects(i) Is DesignUIDisplayObject Then
                    elements(i) = DirectCast(DirectCast(e.SelectedObjects(i), DesignUIDisplayObject).DisplayObject, DisplayObject)
                ElseIf TypeOf e.SelectedObjects(i) Is DesignUISubArea Then
                    elements(i) = ReportShared.FindSubArea(Me.Design, (DirectCast(e.SelectedObjects(i), DesignUISubArea).Name))
                ElseIf TypeOf e.SelectedObjects(i) Is DesignUIArea Then
                    elements(i) = ReportShared.FindArea(Me.Design, (DirectCast(e.SelectedObjects(i), DesignUIArea).Name))
                ElseIf TypeOf e.SelectedObjects(i) Is DesignUIReport Then
                    elements(i) = DirectCast(e.SelectedObjects(i), DesignUIReport).Report
                ElseIf TypeOf e.SelectedObjects(i) Is DesignUIBand Then
                    elements(i) = DirectCast(e.SelectedObjects(i), DesignUIBand).Band
                Else
                    'This handles anything that we haven't got a designeruielement for yet.
                    Exit Sub
                End If

            Next
            ' The grid receives the model elements, not the WPF elements.
            UIElementPropertyGrid.Display(elements)

            RaiseEvent SelectedObjectsChanged(Me, e)

            'focus on textbox to receive design focus to get cntrol+c control+v hotkeys working.
            txtReceiveDesignFocus.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Copies the changed UI element's state into the model, refreshes the grid to show it, and
    ''' then marks the design modified.
    ''' </summary>
    Private Sub DesignUICanvas_UIElementChanged(ByVal sender As Object, ByVal e As DesignUICanvas_UIElementChanged_EventArgs)

        UpdateDesignElement(e.UIElement)
        UIElementPropertyGrid.RefreshPropertyGrid()
        SetModified()

    End Sub
#End Region

#End Region

End Class
