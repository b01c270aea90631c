' Builds and maintains the report design canvas for the designer control, and keeps the report
' model, the canvas and the element explorer tree in step. LoadDesign lays out page header, report
' header, the band chain or first detail, report footer and page footer from top to bottom, then
' restores the previous selection by name. SetModified calls SaveState first, so each change is
' stored as a serialised snapshot in UndoList before listeners are told. Renaming or deleting a
' local or formula field walks the same section chain to update or remove matching display
' objects. Switching tabs rebinds DesignUICanvas to the tab's hosted surface before reloading, and
' LoadSubReports creates one tab per sub report name.
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Windows.Controls
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinTree
Imports Tortenix.Connector
Imports Tortenix.Insight.ReportDesignControls

Partial Public Class ReportDesigner
    Inherits System.Windows.Forms.UserControl
    Implements IReportDesigner

    ''' <summary>
    ''' Signatures for the events this control raises: a design change, a selection change, a
    ''' toolbox pick and mouse-over of a canvas element.
    ''' </summary>
    Public Delegate Sub ModifiedEventHandler(ByVal Sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub SelectedObjectsChangedEventHandler(ByVal Sender As Object, ByVal e As DesignUICanvas_UIElementSelected_EventArgs)
    Public Delegate Sub ToolboxItemSelectedEventHandler(ByVal Sender As Object, ByVal e As DesignUIToolBoxItemSelected_EventArgs)
    Public Delegate Sub UIElementMouseOverEventHandler(ByVal Sender As Object, ByVal e As DesignUICanvas_UIElementMouseOver_EventArgs)

#Region "Additional Functions related to moving between reports and tabs, adding and deleteing report elements"

#Region "Functions that update the design in real time"

    ''' <summary>
    ''' Rebuilds the whole canvas for the current Design and does nothing when Design is Nothing.
    ''' TopOfCurrentArea is a running y position: each section is placed at it and its height is
    ''' then added, so the order of the blocks below fixes the vertical order of the sections.
    ''' PageCutMapCanvasHeight separately totals the page header and report header heights, which
    ''' gives the top of the detail cut map.
    ''' </summary>
    Private Sub LoadDesign()

        If Not Me.Design Is Nothing Then
            ' Leaves 20 units of left gutter per nesting level plus 80. For example, a design with
            ' no child bands gives GetNoOfBands = 1 and 100, which the next line raises to 120;
            ' two nested bands give 3 and 140.
            Me.DesignUICanvas.PageXOffset = CShort(GetNoOfBands() * 20 + 80)
            If Me.DesignUICanvas.PageXOffset < 120 Then Me.DesignUICanvas.PageXOffset = 120
            Me.DesignUICanvas.CreateDesignSurface()

            Dim TopOfCurrentArea As Short
            ' Sections start 50 units below the surface top plus the top margin; the same 50 +
            ' TopMargin is subtracted again before UpdateSubSections.
            TopOfCurrentArea = CShort(50 + Me.Design.TopMargin)
            Dim NextBandLevel As Integer = 1
            Dim ReportTreeNode As UltraTreeNode = Nothing
            Dim PageHeaderCanvas As DesignUIArea = Nothing
            Dim PageFooterCanvas As DesignUIArea = Nothing
            Dim PageHeaderCanvasHeight As Integer = 0
            Dim PageBodyCanvasHeight As Integer = 0
            Dim PageCutMapCanvas As DesignUIMap = Nothing
            Dim PageCutMapCanvasHeight As Short = 0

            ReportTreeNode = UiElementExplorer.AddNode(Design, CType(Nothing, UltraTreeNode), "Report")

            If Me.Design.isSubReport = True Then
                ' A sub report gets a cut map with zero page header and footer heights, because it
                ' has no page sections of its own.
                PageCutMapCanvas = New DesignUIMap(Me.DesignUICanvas, CShort(Me.DesignUICanvas.PageXOffset - 20), CShort(Me.DesignUICanvas.Height), 0, 0)
            Else
                If Me.Design.isTemplate = True OrElse Me.Design.asReport().TemplateDesign Is Nothing Then
                    PageCutMapCanvas = New DesignUIMap(Me.DesignUICanvas, CShort(Me.DesignUICanvas.PageXOffset - 20), CShort(Me.DesignUICanvas.Height), CShort(Me.Design.PrimaryReport().PageHeader.Height), CShort(Me.Design.PrimaryReport().PageFooter.Height))
                Else
                    ' A report that uses a template shows the report's and the template's page
                    ' header heights summed, and likewise for the footers.
                    PageCutMapCanvas = New DesignUIMap(Me.DesignUICanvas, CShort(Me.DesignUICanvas.PageXOffset - 20), CShort(Me.DesignUICanvas.Height), CShort(Me.Design.PrimaryReport().PageHeader.Height + Me.Design.asReport.TemplateDesign.PageHeader.Height), CShort(Me.Design.PrimaryReport().PageFooter.Height + Me.Design.asReport.TemplateDesign.PageFooter.Height))
                End If
            End If
            ' The cut map sits in the left gutter at x = 5, level with the first section.
            Canvas.SetLeft(PageCutMapCanvas, 5)
            Canvas.SetTop(PageCutMapCanvas, TopOfCurrentArea)



            ' Page sections exist only for reports and templates. When a report uses a template,
            ' its page header is drawn with the template's page header passed as the last
            ' argument.
            If Me.Design.isReportOrTemplate Then
                If Me.Design.isTemplate OrElse Me.Design.asReport.TemplateDesign Is Nothing Then
                    PageHeaderCanvas = CreateReportAreaCanvas(TopOfCurrentArea, Me.DesignUICanvas, ReportTreeNode, Me.Design.PrimaryReport.PageHeader, "__PageHeader", Nothing)
                Else
                    PageHeaderCanvas = CreateReportAreaCanvas(TopOfCurrentArea, Me.DesignUICanvas, ReportTreeNode, Me.Design.PrimaryReport.PageHeader, "__PageHeader", Me.Design.asReport.TemplateDesign.PageHeader)
                End If
                Canvas.SetLeft(PageHeaderCanvas, CShort(Me.Design.LeftMargin + Me.DesignUICanvas.PageXOffset))
                Canvas.SetTop(PageHeaderCanvas, TopOfCurrentArea)
                PageHeaderCanvasHeight = CInt(PageHeaderCanvas.Height)
                TopOfCurrentArea = CShort(TopOfCurrentArea + PageHeaderCanvas.Height)
                PageCutMapCanvasHeight = CShort(PageCutMapCanvasHeight + PageHeaderCanvas.Height)
                ' The page header takes up one level, so bands passed to ProcessBands start one
                ' level deeper.
                NextBandLevel += 1
            End If

            ' The report header canvas is stored on the model's DesignUIElement so
            ' UpdateSubSections can find it later.
            Me.Design.Header.DesignUIElement = CreateReportAreaCanvas(TopOfCurrentArea, Me.DesignUICanvas, ReportTreeNode, Me.Design.Header, "__ReportHeader", Nothing)
            TopOfCurrentArea = CShort(TopOfCurrentArea + Me.Design.Header.Height)
            PageCutMapCanvasHeight = CShort(PageCutMapCanvasHeight + Me.Design.Header.Height)


            ' With child bands, only the first child band is laid out here. ProcessBands places it
            ' and its nested content and returns the height it used, which moves TopOfCurrentArea
            ' down.
            If Me.Design.ChildBands.Count <> 0 Then
                Dim NextBand As New DesignUIBand(Me.DesignUICanvas, Me.DesignUICanvas, Me.Design.ChildBands(0))

                Canvas.SetLeft(NextBand, CShort(Me.Design.LeftMargin + Me.DesignUICanvas.PageXOffset))
                Canvas.SetTop(NextBand, TopOfCurrentArea)

                Dim BandTreeNode As UltraTreeNode
                BandTreeNode = UiElementExplorer.AddNode(Me.Design.ChildBands(0), ReportTreeNode, "Band")

                TopOfCurrentArea = CShort(TopOfCurrentArea + ProcessBands(TopOfCurrentArea, NextBand, PageCutMapCanvas, PageCutMapCanvasHeight, BandTreeNode, NextBandLevel, Me.Design.ChildBands(0)))
            Else
                ' Without bands, the first detail section is drawn directly below the report
                ' header and gets its own cut map nested in the page cut map at x = 20.
                If Me.Design.Details.Count <> 0 Then
                    Dim DetailCanvas As DesignUIArea = CreateReportAreaCanvas(TopOfCurrentArea, Me.DesignUICanvas, ReportTreeNode, Me.Design.Details(0), "Detail", Nothing)
                    Canvas.SetLeft(DetailCanvas, CShort(Me.Design.LeftMargin + Me.DesignUICanvas.PageXOffset))
                    Canvas.SetTop(DetailCanvas, TopOfCurrentArea)

                    Dim PageDetailCutMapCanvas As DesignUIMap = Nothing
                    PageDetailCutMapCanvas = New DesignUIMap(PageCutMapCanvas, Me.DesignUICanvas, CShort(Me.DesignUICanvas.PageXOffset - 40), Me.Design.Details(0).Height, DetailCanvas)
                    Canvas.SetLeft(PageDetailCutMapCanvas, 20)
                    Canvas.SetTop(PageDetailCutMapCanvas, CDbl(PageCutMapCanvasHeight))
                End If
                ' In a template the detail height is not added, so the report footer is placed
                ' straight below the report header.
                If Me.Design.isTemplate = False AndAlso Me.Design.Details.Count <> 0 Then
                    TopOfCurrentArea = CShort(TopOfCurrentArea + Me.Design.Details(0).Height)
                End If
            End If

            Me.Design.Footer.DesignUIElement = CreateReportAreaCanvas(TopOfCurrentArea, Me.DesignUICanvas, ReportTreeNode, Me.Design.Footer, "__ReportFooter", Nothing)
            TopOfCurrentArea = CShort(TopOfCurrentArea + Me.Design.Footer.Height)
            If Me.Design.isReportOrTemplate Then
                If Me.Design.isReport AndAlso Not Me.Design.asReport.TemplateDesign Is Nothing Then
                    PageFooterCanvas = CreateReportAreaCanvas(TopOfCurrentArea, Me.DesignUICanvas, ReportTreeNode, Me.Design.PrimaryReport.PageFooter, "__PageFooter", Me.Design.asReport.TemplateDesign.PageFooter)
                Else
                    PageFooterCanvas = CreateReportAreaCanvas(TopOfCurrentArea, Me.DesignUICanvas, ReportTreeNode, Me.Design.PrimaryReport.PageFooter, "__PageFooter", Nothing)
                End If
                Canvas.SetLeft(PageFooterCanvas, CShort(Me.Design.LeftMargin + Me.DesignUICanvas.PageXOffset))
                Canvas.SetTop(PageFooterCanvas, TopOfCurrentArea)
                TopOfCurrentArea = CShort(TopOfCurrentArea + PageFooterCanvas.Height)
            End If

            ' The first argument is the total laid-out height with the starting offset removed.
            ' For example, with TopMargin 10 the start is 60; a final TopOfCurrentArea of 460
            ' gives 400.
            PageCutMapCanvas.UpdateSubSections(CShort(TopOfCurrentArea - CShort(50 + Me.Design.TopMargin)), CType(Me.Design.Header.DesignUIElement, DesignUIArea), CType(Me.Design.Footer.DesignUIElement, DesignUIArea))
            PageCutMapCanvas.UpdatePageSections(PageHeaderCanvas, PageFooterCanvas)


            ' Passes the bottom of the last section plus the bottom margin, less the 50-unit top
            ' gap, so the page ends that far below the final section.
            Me.DesignUICanvas.CompleteReportDesign(CShort(TopOfCurrentArea + Me.Design.BottomMargin - 50))
            ResizeDesignUICanvas()
            ResizeShapes()
            ' Rebuilding the surface creates new display objects, so the names of the selected
            ' objects are kept here and then used to select the new objects with the same names.
            Dim tAryStrings As New System.Collections.Generic.List(Of String)
            'This is a very ugly piece of code
            For Each Obj As DesignUIBase In Me.DesignUICanvas.SelectedObjects
                If TypeOf Obj Is DesignUIDisplayObject Then
                    'Save the display object name
                    tAryStrings.Add(CType(Obj, DesignUIDisplayObject).Name)
                End If
            Next

            ' Only the first child with each saved name is selected again; names with no match on
            ' the new surface are dropped.
            Me.DesignUICanvas.SelectedObjects.Clear()
            'Whist not the most efficient piece of code, it works
            For Each sObjName As String In tAryStrings
                For Each child As System.Windows.UIElement In Me.DesignUICanvas.Children
                    If TypeOf child Is DesignUIDisplayObject Then
                        'Does the name match?
                        If CType(child, DesignUIDisplayObject).Name = sObjName Then
                            Me.DesignUICanvas.SelectedObjects.Add(CType(child, DesignUIDisplayObject))
                            CType(child, DesignUIDisplayObject).Selected = True
                            Exit For
                        End If
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Order matters: SaveState runs first so the undo snapshot includes the change before Modified
    ''' listeners run. The selection handler is then called again so panels that depend on the
    ''' selection show the changed values.
    ''' </summary>
    Private Sub SetModified()
        SaveState()
        RaiseEvent Modified(Me, New System.EventArgs)
        Me.UIElementPropertyGrid.RefreshPropertyGrid()
        DesignUICanvas_UIElementSelected(Me, New DesignUICanvas_UIElementSelected_EventArgs(Me.DesignUICanvas.SelectedObjects, Me.DesignUICanvas.SelectedObjectsCommonClassType, Me.DesignUICanvas.SelectedObjectsCommonDisplayObjectType))
        'Japanese/Chinese bug fix to keep the cursor in the canvas once clicked
        Me.txtReceiveDesignFocus.Focus()
    End Sub

#End Region

#Region "Functions that support the undo facility"

    ''' <summary>
    ''' Adds an undo snapshot. UndoList holds design strings and UndoPosition is how many of them
    ''' are current. Any entries at or past UndoPosition are redo entries, and they are dropped
    ''' before the new snapshot is added. For example, with 5 entries and position 3, indices 3 and
    ''' 4 are removed and the image sets keyed 4 and 5 go too. The new string becomes entry 3 and
    ''' the position becomes 4.
    ''' </summary>
    Private Sub SaveState()
        Dim RptSerialiser As New ReportSerialiser
        If Me.UndoPosition < Me.UndoList.Count Then
            Me.UndoList.RemoveRange(Me.UndoPosition, Me.UndoList.Count - Me.UndoPosition)
            ' Keys are copied into a new list first because Dictionary entries cannot be removed
            ' while its Keys collection is being enumerated.
            For Each k As Integer In New List(Of Integer)(Me.UndoImageList.Keys)
                If k > Me.UndoPosition Then Me.UndoImageList.Remove(k)
            Next
        End If
        ' Serialises the full design each time, so each undo step is a complete design, not a
        ' difference.
        Me.UndoList.Add(RptSerialiser.SaveDesignAsString(Me.Design, False))
        Me.UndoPosition += 1


        ' Image sets are stored only when m_SaveImagesFlag was set or none exist yet; steps in
        ' between have no image entry. Each set is keyed by the new UndoPosition.
        If m_SaveImagesFlag Or UndoImageList.Count = 0 Then
            m_SaveImagesFlag = False
            'We store a copy of all of the images in use
            Dim NewImageList As New Dictionary(Of String, ReportImage)
                If Me.DesignUICanvas.Design.isReport Then
                    For Each k As String In Me.DesignUICanvas.Design.asReport.AvailableImages.Keys
                        NewImageList.Add(k, Me.DesignUICanvas.Design.asReport.AvailableImages(k))
                    Next
                ElseIf Me.DesignUICanvas.Design.isTemplate Then
                    For Each k As String In Me.DesignUICanvas.Design.asTemplate.AvailableImages.Keys
                        NewImageList.Add(k, Me.DesignUICanvas.Design.asTemplate.AvailableImages(k))
                    Next
                End If
            Me.UndoImageList.Add(Me.UndoPosition, NewImageList)
        End If
    End Sub


#End Region

#Region "Functions to take into account deleting or updating local and form fields"

    ''' <summary>
    ''' Removes every local field display object named LocalFieldName from the model, the canvas and
    ''' the explorer tree. Page header and footer are searched only for reports. After that come the
    ''' report header, footer and first detail, then each band level found by following the first
    ''' child band until one has none.
    ''' </summary>
    Private Sub DeleteLocalFieldFields(ByVal LocalFieldName As String)

        If Me.Design.isReport Then
            DeleteLocalFieldFieldsInArea(Me.Design.asReport.PageHeader, LocalFieldName)
            DeleteLocalFieldFieldsInArea(Me.Design.asReport.PageFooter, LocalFieldName)
        End If
        DeleteLocalFieldFieldsInArea(Me.Design.Header, LocalFieldName)
        DeleteLocalFieldFieldsInArea(Me.Design.Footer, LocalFieldName)
        If Me.Design.Details.Count <> 0 Then
            DeleteLocalFieldFieldsInArea(Me.Design.Details(0), LocalFieldName)
        End If

        If Me.Design.ChildBands.Count <> 0 Then
            Dim BandLevel As Band
            BandLevel = Me.Design.ChildBands(0)
            While Not BandLevel Is Nothing
                DeleteLocalFieldFieldsInArea(BandLevel.Header, LocalFieldName)
                DeleteLocalFieldFieldsInArea(BandLevel.Footer, LocalFieldName)
                If BandLevel.Details.Count <> 0 Then
                    DeleteLocalFieldFieldsInArea(BandLevel.Details(0), LocalFieldName)
                End If
                If BandLevel.ChildBands.Count <> 0 Then
                    BandLevel = BandLevel.ChildBands(0)
                Else
                    BandLevel = Nothing
                End If
            End While
        End If
    End Sub
    ''' <summary>
    ''' Scans backwards so that removing an item does not shift the indices still to be visited.
    ''' Each match is removed from the canvas, then from the explorer tree, then from its sub area.
    ''' </summary>
    Private Sub DeleteLocalFieldFieldsInArea(ByVal Area As AreaBase, ByVal LocalFieldName As String)
        For Each sa As SubArea In Area.SubAreas
            For t As Integer = sa.DisplayObjects.Count - 1 To 0 Step -1
                If sa.DisplayObjects(t).DisplayObjectType = ReportTypes.DisplayObjectTypeEnum.LocalField Then
                    Dim dobj As LocalField = CType(sa.DisplayObjects(t), LocalField)
                    If dobj.LocalFieldName = LocalFieldName Then
                        Me.DesignUICanvas.Children.Remove(dobj.DesignUIElement)
                        Me.UiElementExplorer.RemoveNode(dobj)
                        sa.DisplayObjects.Remove(dobj)
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Renames references to local field OrgName as NewName. It walks the same sections as
    ''' DeleteLocalFieldFields.
    ''' </summary>
    Private Sub UpdateLocalFieldData(ByVal OrgName As String, ByVal NewName As String)
        If Me.Design.isReport Then
            UpdateLocalFieldDataInArea(Me.Design.asReport.PageHeader, OrgName, NewName)
            UpdateLocalFieldDataInArea(Me.Design.asReport.PageFooter, OrgName, NewName)
        End If
        UpdateLocalFieldDataInArea(Me.Design.Header, OrgName, NewName)
        UpdateLocalFieldDataInArea(Me.Design.Footer, OrgName, NewName)
        If Me.Design.Details.Count <> 0 Then
            UpdateLocalFieldDataInArea(Me.Design.Details(0), OrgName, NewName)
        End If

        If Me.Design.ChildBands.Count <> 0 Then
            Dim BandLevel As Band
            BandLevel = Me.Design.ChildBands(0)
            While Not BandLevel Is Nothing
                UpdateLocalFieldDataInArea(BandLevel.Header, OrgName, NewName)
                UpdateLocalFieldDataInArea(BandLevel.Footer, OrgName, NewName)
                If BandLevel.Details.Count <> 0 Then
                    UpdateLocalFieldDataInArea(BandLevel.Details(0), OrgName, NewName)
                End If
                If BandLevel.ChildBands.Count <> 0 Then
                    BandLevel = BandLevel.ChildBands(0)
                Else
                    BandLevel = Nothing
                End If
            End While
        End If
    End Sub
    ''' <summary>
    ''' After each rename, the object's canvas element is redrawn through UpdateDesignElement so the
    ''' new name shows at once. For Each is usable here because no items are removed.
    ''' </summary>
    Private Sub UpdateLocalFieldDataInArea(ByVal Area As AreaBase, ByVal OrgName As String, ByVal NewName As String)
        For Each sa As SubArea In Area.SubAreas
            For Each d As DisplayObject In sa.DisplayObjects
                Select Case d.DisplayObjectType
                    Case ReportTypes.DisplayObjectTypeEnum.LocalField
                        If CType(d, LocalField).LocalFieldName = OrgName Then
                            CType(d, LocalField).LocalFieldName = NewName

                            Me.UpdateDesignElement(CType(d, LocalField).DesignUIElement)

                        End If
                End Select
            Next
        Next
    End Sub


    ''' <summary>
    ''' Removes every formula field display object whose FormulaName equals FormulaFieldName. It
    ''' covers the same sections in the same order as DeleteLocalFieldFields.
    ''' </summary>
    Private Sub DeleteFormulaFieldFields(ByVal FormulaFieldName As String)
        If Me.Design.isReport Then
            DeleteFormulaFieldFieldsInArea(Me.Design.asReport.PageHeader, FormulaFieldName)
            DeleteFormulaFieldFieldsInArea(Me.Design.asReport.PageFooter, FormulaFieldName)
        End If
        DeleteFormulaFieldFieldsInArea(Me.Design.Header, FormulaFieldName)
        DeleteFormulaFieldFieldsInArea(Me.Design.Footer, FormulaFieldName)
        If Me.Design.Details.Count <> 0 Then
            DeleteFormulaFieldFieldsInArea(Me.Design.Details(0), FormulaFieldName)
        End If

        If Me.Design.ChildBands.Count <> 0 Then
            Dim BandLevel As Band
            BandLevel = Me.Design.ChildBands(0)
            While Not BandLevel Is Nothing
                DeleteFormulaFieldFieldsInArea(BandLevel.Header, FormulaFieldName)
                DeleteFormulaFieldFieldsInArea(BandLevel.Footer, FormulaFieldName)
                If BandLevel.Details.Count <> 0 Then
                    DeleteFormulaFieldFieldsInArea(BandLevel.Details(0), FormulaFieldName)
                End If
                If BandLevel.ChildBands.Count <> 0 Then
                    BandLevel = BandLevel.ChildBands(0)
                Else
                    BandLevel = Nothing
                End If
            End While
        End If
    End Sub
    ''' <summary>
    ''' Scans backwards for the same reason as DeleteLocalFieldFieldsInArea, and removes each match
    ''' from the canvas, explorer tree and sub area.
    ''' </summary>
    Private Sub DeleteFormulaFieldFieldsInArea(ByVal Area As AreaBase, ByVal FormulaFieldName As String)
        For Each sa As SubArea In Area.SubAreas
            For t As Integer = sa.DisplayObjects.Count - 1 To 0 Step -1
                If sa.DisplayObjects(t).DisplayObjectType = ReportTypes.DisplayObjectTypeEnum.FormulaField Then
                    Dim dobj As FormulaField = CType(sa.DisplayObjects(t), FormulaField)
                    If dobj.FormulaName = FormulaFieldName Then
                        Me.DesignUICanvas.Children.Remove(dobj.DesignUIElement)
                        Me.UiElementExplorer.RemoveNode(dobj)
                        sa.DisplayObjects.Remove(dobj)
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Renames formula field references from OrgName to NewName throughout the same section chain.
    ''' </summary>
    Private Sub UpdateFormulaFieldData(ByVal OrgName As String, ByVal NewName As String)
        If Me.Design.isReport Then
            UpdateFormulaFieldDataInArea(Me.Design.asReport.PageHeader, OrgName, NewName)
            UpdateFormulaFieldDataInArea(Me.Design.asReport.PageFooter, OrgName, NewName)
        End If
        UpdateFormulaFieldDataInArea(Me.Design.Header, OrgName, NewName)
        UpdateFormulaFieldDataInArea(Me.Design.Footer, OrgName, NewName)
        If Me.Design.Details.Count <> 0 Then
            UpdateFormulaFieldDataInArea(Me.Design.Details(0), OrgName, NewName)
        End If

        If Me.Design.ChildBands.Count <> 0 Then
            Dim BandLevel As Band
            BandLevel = Me.Design.ChildBands(0)
            While Not BandLevel Is Nothing
                UpdateFormulaFieldDataInArea(BandLevel.Header, OrgName, NewName)
                UpdateFormulaFieldDataInArea(BandLevel.Footer, OrgName, NewName)
                If BandLevel.Details.Count <> 0 Then
                    UpdateFormulaFieldDataInArea(BandLevel.Details(0), OrgName, NewName)
                End If
                If BandLevel.ChildBands.Count <> 0 Then
                    BandLevel = BandLevel.ChildBands(0)
                Else
                    BandLevel = Nothing
                End If
            End While
        End If
    End Sub
    ''' <summary>
    ''' Updates FormulaName on each match and redraws its canvas element.
    ''' </summary>
    Private Sub UpdateFormulaFieldDataInArea(ByVal Area As AreaBase, ByVal OrgName As String, ByVal NewName As String)
        For Each sa As SubArea In Area.SubAreas
            For Each d As DisplayObject In sa.DisplayObjects
                Select Case d.DisplayObjectType
                    Case ReportTypes.DisplayObjectTypeEnum.FormulaField
                        If CType(d, FormulaField).FormulaName = OrgName Then
                            CType(d, FormulaField).FormulaName = NewName

                            Me.UpdateDesignElement(CType(d, FormulaField).DesignUIElement)

                        End If
                End Select
            Next
        Next
    End Sub

#End Region

#Region "Event handlers that control the movement between Inner and Sub reports"
    ''' <summary>
    ''' Does nothing in the Windows Forms designer. Otherwise it points DesignUICanvas at the
    ''' surface in the newly selected tab and reloads the field explorer and the canvas.
    ''' </summary>
    Private Sub tabControl_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabControl.SelectedTabChanged
        'Load up the canvas
        If Not Me.DesignMode Then
            Dim tab As UltraTab = Me.tabControl.SelectedTab
            If Not tab Is Nothing Then
                Dim ctrl As System.Windows.Forms.Control = CType(tab.TabPage, System.Windows.Forms.Control)
                ' Each tab page is expected to hold a Panel as its first control, and that panel
                ' an ElementHost whose child is a DesignSurface; LoadSubReports builds tabs with
                ' the panel and passes it to AddCanvas.
                Dim pnl As System.Windows.Forms.Panel = CType(ctrl.Controls(0), System.Windows.Forms.Panel)

                Dim eh As System.Windows.Forms.Integration.ElementHost = CType(pnl.Controls(0), System.Windows.Forms.Integration.ElementHost)
                ' Must come before LoadDesign, which draws onto Me.DesignUICanvas.
                Me.DesignUICanvas = CType(eh.Child, DesignSurface).DesignUICanvas

                PopulateFieldExplorer()

                LoadDesign()

            End If
        End If

    End Sub
    Private Sub pnlHost_Resize(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Walks the header, first detail and footer of the given design, then of each band reached by
    ''' following the first child band. For each sub report display object found it makes sure a tab
    ''' exists and binds that tab's canvas to the sub report's design.
    ''' </summary>
    Private Sub LoadSubReports(ByVal ParentDesign As InsightReportBase)
        'This routine loops through the band, main report and page header and footer sections
        'searching for sub reports. Each time sub report is found, we need to add a tab for the
        'sub report, set up the new canvas and set the sub reports design

        Dim Report As SegmentBase = CType(ParentDesign, SegmentBase)
        While Not Report Is Nothing
            For Each sa As SubArea In Report.Header.SubAreas
                For Each d As DisplayObject In sa.DisplayObjects
                    If d.DisplayObjectType = ReportTypes.DisplayObjectTypeEnum.SubReport Then
                        Dim sr As SubReport = CType(d, SubReport)
                        Dim sbCtrl As New System.Windows.Forms.Panel
                        Dim uTab As UltraTab
                        ' Tabs are keyed by sub report name. A name seen again reuses the existing
                        ' tab and panel, so the last sub report with a given name is the one bound
                        ' to that canvas.
                        If Me.tabControl.Tabs.Exists(sr.InsightSubReport.Name) Then
                            uTab = Me.tabControl.Tabs(sr.InsightSubReport.Name)
                            sbCtrl = CType(CType(uTab.TabPage, System.Windows.Forms.Control).Controls(0), System.Windows.Forms.Panel)
                        Else
                            uTab = Me.tabControl.Tabs.Add()
                            uTab.Key = sr.InsightSubReport.Name
                            uTab.Text = sr.InsightSubReport.Name
                            ' A new tab gets a panel filling the tab page; AddCanvas is given the
                            ' panel and the code below reads an ElementHost as the panel's first
                            ' control.
                            sbCtrl.Dock = System.Windows.Forms.DockStyle.Fill
                            CType(uTab.TabPage, System.Windows.Forms.Control).Controls.Add(sbCtrl)
                            AddCanvas(sbCtrl)
                        End If

                        Dim shElement As System.Windows.Forms.Integration.ElementHost = CType(sbCtrl.Controls(0), System.Windows.Forms.Integration.ElementHost)
                        CType(shElement.Child, DesignSurface).DesignUICanvas.Design = sr.InsightSubReport

                        ' Recurses so that sub reports nested inside this sub report also get
                        ' tabs.
                        LoadSubReports(sr.InsightSubReport)
                    End If
                Next
            Next

            ' Same handling as the header loop, applied to the first detail section only.
            If Report.Details.Count <> 0 Then
                For Each sa As SubArea In Report.Details(0).SubAreas
                    For Each d As DisplayObject In sa.DisplayObjects
                        If d.DisplayObjectType = ReportTypes.DisplayObjectTypeEnum.SubReport Then
                            Dim sr As SubReport = CType(d, SubReport)
                            Dim sbCtrl As New System.Windows.Forms.Panel
                            Dim uTab As UltraTab
                            If Me.tabControl.Tabs.Exists(sr.InsightSubReport.Name) Then
                                uTab = Me.tabControl.Tabs(sr.InsightSubReport.Name)
                                sbCtrl = CType(CType(uTab.TabPage, System.Windows.Forms.Control).Controls(0), System.Windows.Forms.Panel)
                            Else
                                uTab = Me.tabControl.Tabs.Add()
                                uTab.Key = sr.InsightSubReport.Name
                                uTab.Text = sr.InsightSubReport.Name
                                sbCtrl.Dock = System.Windows.Forms.DockStyle.Fill
                                CType(uTab.TabPage, System.Windows.Forms.Control).Controls.Add(sbCtrl)
                                AddCanvas(sbCtrl)
                            End If


                            Dim shElement As System.Windows.Forms.Integration.ElementHost = CType(sbCtrl.Controls(0), System.Windows.Forms.Integration.ElementHost)
                            CType(shElement.Child, DesignSurface).DesignUICanvas.Design = sr.InsightSubReport

                            LoadSubReports(sr.InsightSubReport)
                        End If
                    Next
                Next
            End If

            ' Same handling again for the footer section.
            For Each sa As SubArea In Report.Footer.SubAreas
                For Each d As DisplayObject In sa.DisplayObjects
                    If d.DisplayObjectType = ReportTypes.DisplayObjectTypeEnum.SubReport Then
                        Dim sr As SubReport = CType(d, SubReport)
                        Dim sbCtrl As New System.Windows.Forms.Panel
                        Dim uTab As UltraTab
                        If Me.tabControl.Tabs.Exists(sr.InsightSubReport.Name) Then
                            uTab = Me.tabControl.Tabs(sr.InsightSubReport.Name)
                            sbCtrl = CType(CType(uTab.TabPage, System.Windows.Forms.Control).Controls(0), System.Windows.Forms.Panel)
                        Else
                            uTab = Me.tabControl.Tabs.Add()
                            uTab.Key = sr.InsightSubReport.Name
                            uTab.Text = sr.InsightSubReport.Name
                            sbCtrl.Dock = System.Windows.Forms.DockStyle.Fill
                            CType(uTab.TabPage, System.Windows.Forms.Control).Controls.Add(sbCtrl)
                            AddCanvas(sbCtrl)
                        End If

                        Dim shElement As System.Windows.Forms.Integration.ElementHost = CType(sbCtrl.Controls(0), System.Windows.Forms.Integration.ElementHost)
                        CType(shElement.Child, DesignSurface).DesignUICanvas.Design = sr.InsightSubReport

                        LoadSubReports(sr.InsightSubReport)
                    End If
                Next
            Next

            ' Steps to the first child band, so sibling bands after index 0 are not searched.
            If Report.ChildBands.Count <> 0 Then
                Report = Report.ChildBands(0)
            Else
                Report = Nothing
            End If

        End While
    End Sub

    ''' <summary>
    ''' Finds the sub area of AreaBase whose canvas span contains ShapeBottom, with both ends
    ''' included. It records that sub area's name and the offset of ShapeBottom from its top on
    ''' Shape, then returns -1 (True). For example, a sub area with top 200 and height 50 matches
    ''' ShapeBottom 230 and stores offset 30. Returns 0 (False) when none matches.
    ''' </summary>
    Private Function isBottomArea(ByVal AreaBase As AreaBase, ByVal Shape As BasicShape, ByVal ShapeBottom As Integer) As Integer
        'Checks the canvas to see if the position of the report element divides this or a child area
        Dim SACanvasTop As Integer
        For Each sa As SubArea In AreaBase.SubAreas
            SACanvasTop = CInt(Canvas.GetTop(sa.DesignUIElement))
            If ShapeBottom >= SACanvasTop And ShapeBottom <= SACanvasTop + sa.Height Then
                'We have the correct subarea - so save it...
                Shape.BottomSubArea = sa.Name
                Shape.BottomVertOffset = ShapeBottom - SACanvasTop
                Return -1
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Reads the whole file into a byte array sized to its length. The array is declared with upper
    ''' bound fl - 1, so a zero-length file gives an empty array.
    ''' </summary>
    Private Function LoadImage(ByVal ImageFile As String) As Byte()
        'Load an image form disk
        Dim fs As System.IO.FileStream
        fs = IO.File.Open(ImageFile, IO.FileMode.Open, IO.FileAccess.Read)
        Dim fl As Long
        fl = fs.Length      'Get the file length
        Dim imageBuffer(CInt(CInt(fl - 1))) As Byte
        fs.Read(imageBuffer, 0, CInt(fl))   'Read the file contents into an array
        fs.Close()
        Return (imageBuffer)
    End Function

    ''' <summary>
    ''' Counts 1 for the report plus 1 for each band level reached by following the first child
    ''' band. For example, a report with one band holding one nested band returns 3. LoadDesign uses
    ''' this to size the left gutter.
    ''' </summary>
    Private Function GetNoOfBands() As Integer
        'Loops through the design to find the maximum nesting level
        Dim Bands As Integer = 1

        'Get the first band and populate canvas
        Dim oCurrentBand As Band = Nothing

        If Me.Design.ChildBands.Count <> 0 Then
            Bands += 1
            oCurrentBand = Me.Design.ChildBands(0)

            While Not oCurrentBand Is Nothing
                'Check for a nested band
                If oCurrentBand.ChildBands.Count <> 0 Then
                    Bands += 1
                    oCurrentBand = oCurrentBand.ChildBands(0)
                Else
                    oCurrentBand = Nothing
                End If
            End While
        End If

        Return Bands

    End Function

#End Region




#End Region

#Region "Structures that are used with the re-sizing of the canvas"

    Private Structure MSG
        Dim hwnd As IntPtr
        Dim message As Integer
        Dim wParam As IntPtr
        Dim lParam As IntPtr
        Dim time As Integer
        Dim pt_x As Integer
        Dim pt_y As Integer
    End Structure

#End Region

End Class
