' Lays out report areas onto render pages. AddReportArea walks the visible sub-areas of an area,
' decides whether each needs a page break, and turns its display objects into render objects
' positioned from the margins and a running vertical offset, while also advancing that offset.
' When a break is needed it calls NewPage, which either moves on to a page that already exists or
' builds a new one with a border, cloned page header and footer, repeating parent headers,
' continued shapes, a watermark and a report signature. The ShapeDrawings list is the state the
' two share: shapes that run across sub-areas are registered there so a page break can close them
' off and start them again. Nested subreports re-enter through ProcessDetailBands with the page
' number passed by reference, and the page they end on is recorded on that page as its expanded
' offset.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models
Imports Zendevio.Models
Imports Tortenix.Core.ViewModels

Partial Public Class InsightDocumentReportViewModel
    Inherits BaseViewModel
    Implements IInsightDocumentViewModel


    ''' <summary>
    ''' Rectangles and lines that span more than one sub-area, kept until their bottom sub-area is
    ''' reached. AddReportArea adds a shape here only when it is placed in a sub-area other than its
    ''' BottomSubArea. NewPage stretches each one to the end of the previous page, drops those that
    ''' a repeated header will redraw, and replaces the render object of the rest with a copy on the
    ''' new page.
    ''' </summary>
    Private ShapeDrawings As List(Of ShapeDrawing)


    ''' <summary>
    ''' Returns the vertical position, relative to the top margin, where content continues on the
    ''' page it moves to. CurrentPageNo and InsightRenderPage are updated through ByRef so the
    ''' caller continues on that page. PrevPageLastPosition is the caller's current position and is
    ''' used to close off open shapes.
    ''' </summary>
    Private Function NewPage(ByRef InsightRenderDocument As InsightRenderDocument, ByRef InsightRenderPage As InsightRenderPage, ByRef CurrentPageNo As Integer, Area As AreaBase, SubArea As SubArea, PrevPageLastPosition As Integer, hPagePosition As Short, CurLevel As Integer, inSubreport As Boolean) As Short
        ''Determines if there is an existing Insight Render Document Page in this position if so returns that object. 
        ''Creates a new InsightRenderPage object if there is no page allocated at this position. 
        If CurrentPageNo < InsightRenderDocument.Pages.Count Then
            CurrentPageNo += 1
            InsightRenderPage = InsightRenderDocument.Pages(CurrentPageNo - 1)
            ' The sub-area that caused the expansion resumes just below the page's headers. Any
            ' other sub-area continues below the expanded content.
            If SubArea Is InsightRenderPage.ExpandedSubArea Then
                Return InsightRenderPage.HeaderVOffset
            Else

                ' Nothing else is drawn on a reused page; its headers were written when it was
                ' first created.
                Return InsightRenderPage.ExpandedVOffset
            End If
        End If

        Dim vPagePosition As Integer = 0
        Dim RepeatedShapeDrawings As List(Of ShapeDrawing) = New List(Of ShapeDrawing)
        Dim ShapeNames As List(Of String) = New List(Of String)
        Dim PageVOffset As Short = 0

        'Copy any shapes on the page header that extend to the end of the area 
        For S = 0 To ShapeDrawings.Count - 1
            Try
                If PrevPageLastPosition > 0 Then

                    If TypeOf (ShapeDrawings(S).InsightRenderObject) Is InsightRenderLine Then
                        DirectCast(ShapeDrawings(S).InsightRenderObject, InsightRenderLine).Y2 = PrevPageLastPosition + Design.TopMargin
                    Else
                        DirectCast(ShapeDrawings(S).InsightRenderObject, InsightRenderRectangle).Height = PrevPageLastPosition - ShapeDrawings(S).VerticalOffset
                    End If
                End If
                ' Shapes that belong to the page header are queued for removal, because the new
                ' page gets its own page header.
                If ShapeDrawings(S).DisplayShape.Parent.Parent.Name = "__PageHeader" Then RepeatedShapeDrawings.Add(ShapeDrawings(S))
            Catch ex As Exception
            End Try
        Next
        ' Pages are numbered from 1 and stored at index PageNo-1. CurrentPageNo is pointed at the
        ' new page so the caller places following content there.
        PageNo += 1
        CurrentPageNo = PageNo
        InsightRenderPage = New InsightRenderPage
        InsightRenderDocument.Pages.Add(InsightRenderPage)

        InsightRenderPage.Width = Design.PageWidth
        InsightRenderPage.Height = Design.PageHeight
        InsightRenderPage.PageNo = PageNo


        ' The border covers the area inside the margins and is filled with the design background.
        ' It is added to the page before the header, footer and content objects.
        Dim shPageBorder As InsightRenderRectangle = New InsightRenderRectangle

        shPageBorder.Stroke = Design.PageBorderStroke
        shPageBorder.Width = Design.PageWidth - Design.LeftMargin - Design.RightMargin
        shPageBorder.Height = Design.PageHeight - Design.TopMargin - Design.BottomMargin
        shPageBorder.Opacity = 1
        shPageBorder.Fill = Design.Background

        ' Thickness by border type: None 0, Fine 0.5, Thin 1, Medium 3, Thick 6. A border type not
        ' listed here keeps the default thickness.
        Select Case Design.PageBorder
            Case PageBorderTypeEnum.None
                shPageBorder.StrokeThickness = 0
                shPageBorder.Stroke = Design.Background 'Stroke is covered by the design background (to render to PDF)
            Case PageBorderTypeEnum.Fine
                shPageBorder.StrokeThickness = 0.5
            Case PageBorderTypeEnum.Thin
                shPageBorder.StrokeThickness = 1
            Case PageBorderTypeEnum.Medium
                shPageBorder.StrokeThickness = 3
            Case PageBorderTypeEnum.Thick
                shPageBorder.StrokeThickness = 6
        End Select

        InsightRenderPage.Children.Add(shPageBorder)
        shPageBorder.Top = Design.TopMargin
        shPageBorder.Left = Design.LeftMargin


        ''Constructs the new page from the report definition
        ''Create copies of footer/header to write these out on the new page.
        Dim PageHeader As Header = New Header(Report)
        Report.PageHeader.Clone(PageHeader)

        Dim PageFooter As Footer = New Footer(Report)
        Report.PageFooter.Clone(PageFooter)

        Dim Seg As SegmentBase = Area.Parent

        ''If this is a subreport then get the original datarow from the first parent that was not a subreport
        If inSubreport Then
            Try
                While Not Seg Is Nothing
                    If TypeOf (Seg) Is InsightSubReport Then
                        PageHeader.DataRow = CType(CType(Seg, InsightSubReport).Parent, SegmentBase).Header.DataRow
                        PageFooter.DataRow = CType(CType(Seg, InsightSubReport).Parent, SegmentBase).Footer.DataRow
                        EvaluateAreaFields(PageHeader, CType(CType(Seg, InsightSubReport).Parent, SegmentBase).Header.DataRow, ReportStageEnum.WriteReport)
                        EvaluateAreaFields(PageFooter, CType(CType(Seg, InsightSubReport).Parent, SegmentBase).Footer.DataRow, ReportStageEnum.WriteReport)
                    End If
                    Seg = CType(Seg.Parent, SegmentBase)
                End While
            Catch ex As Exception

            End Try
        Else
            PageHeader.DataRow = Area.DataRow
            PageFooter.DataRow = Area.DataRow
            EvaluateAreaFields(PageHeader, Area.DataRow, ReportStageEnum.WriteReport)
            EvaluateAreaFields(PageFooter, Area.DataRow, ReportStageEnum.WriteReport)
        End If

        ''Write out the page header, if it is visible
        If PageHeader.Visible(PageHeader.Report.EvaluateClassInstance, PageHeader.DataRow) Then

            Dim vPosition As Boolean = True
            Dim hPosition As Boolean = False
            AddReportArea(vPosition, hPosition, CurLevel, PageHeader, vPagePosition, 0, PageNo, InsightRenderDocument, inSubreport, SubArea)
        End If

        ''Write out the page footer, if it is visible
        If PageFooter.Visible(PageFooter.Report.EvaluateClassInstance, PageFooter.DataRow) Then

            Dim vPosition As Boolean = True
            Dim hPosition As Boolean = False
            ' The footer is pinned so that it ends at the bottom of the usable page. With
            ' PageHeight 1100, top and bottom margins of 50 and a footer height of 60, it starts
            ' at 940. The position is passed as an expression, so vPagePosition is not moved.
            AddReportArea(vPosition, hPosition, CurLevel, PageFooter, Design.PageHeight - Design.TopMargin - Design.BottomMargin - Report.PageFooter(Report.EvaluateClassInstance), 0, PageNo, InsightRenderDocument, inSubreport, SubArea)
        End If

        ''Write out any headers for parent areas that repeat on a page
        Seg = Area.Parent
        Dim CurrentLevel As Integer = CurLevel
        Dim RepeatSegments As List(Of SegmentBase) = New List(Of SegmentBase)
        Do While Not Seg Is Nothing
            If CurrentLevel < CurLevel And TypeOf Area Is Header Or CurrentLevel <= CurLevel And Not TypeOf Area Is Header Then
                If Seg.Header.Visible(Seg.Report.EvaluateClassInstance, Seg.Header.DataRow) And Seg.Header.RepeatOnPageBreak Then
                    ' Inserting at the front puts the outermost ancestor first, so repeated
                    ' headers are written from the outermost level inward.
                    RepeatSegments.Insert(0, Seg)
                End If
            End If
            Seg = CType(Seg.Parent, SegmentBase)
        Loop


        For Each Seg In RepeatSegments

            ' Shapes in a repeated header are matched by name against the open drawings. A match
            ' is queued for removal, and the name is recorded so the re-creation step below skips
            ' it.
            For Each RepeatSubArea As SubArea In Seg.Header.SubAreas
                For Each DisplayObject In RepeatSubArea.DisplayObjects
                    If DisplayObject.DisplayObjectType = DisplayObjectTypeEnum.Shape Then
                        For S = 0 To ShapeDrawings.Count - 1
                            If ShapeDrawings(S).DisplayShape.Name = DisplayObject.Name Then
                                RepeatedShapeDrawings.Add(ShapeDrawings(S))
                                Exit For
                            End If
                        Next
                        ShapeNames.Add(DisplayObject.Name)
                    End If
                Next

            Next

            Dim vposition As Boolean = True
            Dim HPosition As Boolean = False
            ' Each repeated header is written at the running vPagePosition, which AddReportArea
            ' advances past it.
            AddReportArea(vposition, HPosition, CurLevel, Seg.Header, vPagePosition, 0, PageNo, InsightRenderDocument, inSubreport, SubArea)
        Next

        ' Shapes that the page header or a repeated header redraws are no longer tracked as open.
        For Each RepeatedShape In RepeatedShapeDrawings

            ShapeDrawings.Remove(RepeatedShape)
        Next
        ''Re-create the shapes that extend to the end of the repeat headers/footers
        Try
            ' The remaining open shapes are started again on the new page just below the page
            ' header, keeping their horizontal offset and style. Shapes whose grandparent name
            ' contains "PageHeader", or whose name was recorded above, are skipped. Any exception
            ' ends the loop silently.
            For S = 0 To ShapeDrawings.Count - 1
                If ShapeDrawings(S).DisplayShape.Parent.Parent.Name.IndexOf("PageHeader") = -1 And Not ShapeNames.Contains(ShapeDrawings(S).DisplayShape.Name) Then
                    If TypeOf (ShapeDrawings(S).InsightRenderObject) Is InsightRenderLine Then
                        Dim NewLine As New InsightRenderLine
                        NewLine.Stroke = DirectCast(ShapeDrawings(S).InsightRenderObject, InsightRenderLine).Stroke
                        NewLine.Opacity = DirectCast(ShapeDrawings(S).InsightRenderObject, InsightRenderLine).Opacity
                        NewLine.X1 = 0
                        NewLine.X2 = DirectCast(ShapeDrawings(S).InsightRenderObject, InsightRenderLine).X2
                        NewLine.Y1 = 0
                        NewLine.Y2 = DirectCast(ShapeDrawings(S).InsightRenderObject, InsightRenderLine).Y2
                        NewLine.Top = Design.TopMargin + Report.PageHeader(Report.EvaluateClassInstance, Report.PageHeader.DataRow)
                        NewLine.Left = Design.LeftMargin + ShapeDrawings(S).HorizontalOffset ''This is horizontal offset
                        InsightRenderPage.Children.Add(NewLine)
                        ' The drawing now points at the copy on the new page, and its
                        ' VerticalOffset is reset to the page-header height. A later page break
                        ' therefore measures from this new start.
                        ShapeDrawings(S).InsightRenderObject = NewLine
                        ShapeDrawings(S).VerticalOffset = Report.PageHeader(Report.EvaluateClassInstance, Report.PageHeader.DataRow)
                    Else
                        Dim NewRect As New InsightRenderRectangle
                        NewRect.Fill = DirectCast(ShapeDrawings(S).InsightRenderObject, InsightRenderRectangle).Fill
                        NewRect.Stroke = DirectCast(ShapeDrawings(S).InsightRenderObject, InsightRenderRectangle).Stroke
                        NewRect.Opacity = DirectCast(ShapeDrawings(S).InsightRenderObject, InsightRenderRectangle).Opacity
                        NewRect.Width = DirectCast(ShapeDrawings(S).InsightRenderObject, InsightRenderRectangle).Width
                        ' The height is copied from the old rectangle, which the first loop may
                        ' already have stretched to the previous page's last position.
                        NewRect.Height = DirectCast(ShapeDrawings(S).InsightRenderObject, InsightRenderRectangle).Height
                        NewRect.Top = Design.TopMargin + Report.PageHeader(Report.EvaluateClassInstance, Report.PageHeader.DataRow)
                        NewRect.Left = Design.LeftMargin + ShapeDrawings(S).HorizontalOffset ''This is horizontal offset
                        NewRect.RadiusX = DirectCast(ShapeDrawings(S).InsightRenderObject, InsightRenderRectangle).RadiusX
                        NewRect.RadiusY = DirectCast(ShapeDrawings(S).InsightRenderObject, InsightRenderRectangle).RadiusY
                        InsightRenderPage.Children.Add(NewRect)
                        ShapeDrawings(S).InsightRenderObject = NewRect
                        ShapeDrawings(S).VerticalOffset = Report.PageHeader(Report.EvaluateClassInstance, Report.PageHeader.DataRow)
                    End If

                End If
            Next
        Catch ex As Exception

        End Try

        ' A footer marked BottomOfPage starts so that it ends just above the page footer. With
        ' UseableHeight 1000, a page footer of 60 and an actual height of 80, it starts at 860.
        If TypeOf Area Is Footer Then
            If CType(Area, Footer).BottomOfPage = True Then
                Dim actualheight As Integer = GetAreaActualHeight(Area)
                vPagePosition = Report.UseableHeight - Design.PageFooter(Report.EvaluateClassInstance, Design.PageFooter.DataRow) - actualheight
            End If
        End If

        ' The watermark is only drawn when Design.Watermark is not empty. It is a large, faint,
        ' rotated label with fixed size, font and placement.
        If Design.Watermark <> "" Then

            Dim shapewatermark As InsightRenderLabel = New InsightRenderLabel
            shapewatermark.Width = Design.UseableWidth * 1.75
            shapewatermark.Height = 200
            shapewatermark.TextAlignment = TextAlignmentEnum.Center
            shapewatermark.FontFamilyName = "Arial"
            shapewatermark.FontSize = 144
            shapewatermark.Opacity = 0.25
            shapewatermark.Top = -20
            shapewatermark.Left = 100
            shapewatermark.Background = "Transparent"
            shapewatermark.Foreground = "Red"
            shapewatermark.Text = Design.Watermark
            shapewatermark.Angle = 55
            InsightRenderPage.Children.Add(shapewatermark)
        End If
        ' Only designs that are reports can add the signature. It is drawn faintly at the bottom
        ' margin line, built from the report source, the design name and the version parts.
        If Design.isReport Then
            If Design.asReport.IncludeReportName Then
                'Add report signature and definition version to bottom of each page
                Dim shapefoot As InsightRenderLabel = New InsightRenderLabel
                shapefoot.Width = Design.UseableWidth
                shapefoot.Height = 20
                shapefoot.TextAlignment = TextAlignmentEnum.Left
                shapefoot.FontFamilyName = "Arial"
                shapefoot.FontSize = 8
                shapefoot.Opacity = 0.25
                shapefoot.Top = Design.PageHeight - Design.TopMargin - Design.BottomMargin
                shapefoot.Left = Design.LeftMargin

                shapefoot.Background = "Transparent"
                shapefoot.Foreground = "Gray"
                shapefoot.Text = Design.asReport.ReportSource & " " & Design.Name & " V" & Design.asReport.DefinitionXMLVersion & "." & Design.VersionMajor & "." & Design.VersionMinor
                InsightRenderPage.Children.Add(shapefoot)
            End If
        End If
        ' The offset is stored on the page so that a later NewPage call that reuses this page
        ' resumes below its headers.
        InsightRenderPage.HeaderVOffset = vPagePosition
        Return vPagePosition
    End Function
    ''' <summary>
    ''' This overload evaluates the area's height through its default property and forwards it as
    ''' AreaActualHeight. Here hPagePosition is ByVal, so changes made by the main overload are not
    ''' returned to this caller.
    ''' </summary>
    Private Function AddReportArea(ByRef InNewPage As Boolean, ByRef NewPageReq As Boolean, Level As Integer, Area As AreaBase, ByRef vPagePosition As Integer, hPagePosition As Integer, ByRef PageNo As Integer, ByRef InsightRenderDocument As InsightRenderDocument, inSubReport As Boolean, ParentSubArea As SubArea) As Integer

        Return AddReportArea(InNewPage, NewPageReq, Level, Area, vPagePosition, hPagePosition, PageNo, InsightRenderDocument, inSubReport, ParentSubArea, Area(Area.Report.EvaluateClassInstance))
    End Function

    ''' <summary>
    ''' Places one area and advances vPagePosition by the height it used on the page where it ends.
    ''' The return value is the position where the last visible sub-area began after any break.
    ''' InNewPage True suppresses explicit break requests but not breaks for overflow, and
    ''' NewPageReq is cleared once a page has been created.
    ''' </summary>
    Private Function AddReportArea(ByRef InNewPage As Boolean, ByRef NewPageReq As Boolean, Level As Integer, Area As AreaBase, ByRef vPagePosition As Integer, ByRef hPagePosition As Integer, ByRef CurrentPageNo As Integer, ByRef InsightRenderDocument As InsightRenderDocument, inSubReport As Boolean, ParentSubArea As SubArea, AreaActualHeight As Integer) As Integer

        'Starting page is the current page unless the subreport has expanded to exceed the bounds of the current page by pushing out to the next page in which case we need to switch to that page 
        Dim tmpZPageNo As InsightRenderPage = Nothing
        ' When CurrentPageNo is 0 there is no current page yet, so tmpZPageNo stays Nothing until
        ' NewPage sets it.
        If CurrentPageNo > 0 Then
            tmpZPageNo = InsightRenderDocument.Pages(CurrentPageNo - 1)
        End If
        Dim PrevPagePosition As Integer = 0
        Dim ReturnPos As Integer = 0
        Dim SubAreaNum As Integer = 0
        Dim CurrentHeight As Short = 0
        Dim CurrentHeightWithFill As Integer = 0
        Dim CompleteHeight As Integer = 0

        ' An area whose evaluated height is 0 is skipped entirely. vPagePosition is left unchanged
        ' and 0 is returned.
        If Area(Area.Report.EvaluateClassInstance, Area.DataRow) <> 0 Then

            For Each SubArea In Area.SubAreas


                ''If the area is not visible we don't create a new page

                If SubArea.Visible(Area.Report.EvaluateClassInstance, Area.DataRow) Then
                    If Not tmpZPageNo Is Nothing Then
                        If CurrentPageNo < InsightRenderDocument.Pages.Count Then
                            ' An earlier sub-area of this area, through a subreport, has already
                            ' pushed content onto later pages. Placement jumps to the last page at
                            ' its ExpandedVOffset, and the height counters are reset so only the
                            ' part on that page is counted.
                            If InsightRenderDocument.Pages(CurrentPageNo).ExpandedArea Is Area Then
                                'If the subarea has expanded and this is not the bottom of the first page then we already must have created a new page and we need to pick up here.
                                'If we are exactly on the bottom of the page or are an additional subarea then we must create a new page.
                                CurrentPageNo = InsightRenderDocument.Pages.Count
                                tmpZPageNo = InsightRenderDocument.Pages(CurrentPageNo - 1)
                                vPagePosition = tmpZPageNo.ExpandedVOffset
                                CurrentHeight = 0
                                CompleteHeight = 0
                                PrevPagePosition = tmpZPageNo.HeaderVOffset
                            End If
                        End If
                    End If

                    'Dealing with a subreport that repeats on footer (bottom of page) looks odd, so just keep these in order
                    If Area.GetType Is GetType(Footer) AndAlso Area.Parent.GetType Is GetType(InsightReport) Then
                        PrevPagePosition = vPagePosition
                    Else
                        ' Explicit break, from NewPageReq or the sub-area's NewPage property.
                        ' Subtracting CurrentHeight drops the height of earlier sub-areas left on
                        ' the previous page from CompleteHeight.
                        If Not InNewPage AndAlso (NewPageReq OrElse SubArea.NewPage(Area.Report.EvaluateClassInstance, Area.DataRow)) Then
                            vPagePosition = NewPage(InsightRenderDocument, tmpZPageNo, CurrentPageNo, Area, ParentSubArea, vPagePosition, hPagePosition, Level, inSubReport)
                            ''NewPageReq will always be false for the first subarea
                            NewPageReq = False
                            PrevPagePosition = vPagePosition
                            CompleteHeight -= CurrentHeight
                            CurrentHeight = 0
                        Else
                            ' The overflow test uses the whole area's height, not the sub-area's.
                            ' With vPagePosition 900, area height 120, UseableHeight 1000 and page
                            ' footer 50, 1020 is greater than 950, so a new page is started.
                            If vPagePosition + Area(Area.Report.EvaluateClassInstance, Area.DataRow) > Design.UseableHeight - Design.PageFooter(Area.Report.EvaluateClassInstance, Area.DataRow) Then
                                vPagePosition = NewPage(InsightRenderDocument, tmpZPageNo, CurrentPageNo, Area, ParentSubArea, vPagePosition, hPagePosition, Level, inSubReport)
                                ''NewPageReq will always be false for the first subarea
                                NewPageReq = False
                                ' When earlier sub-areas were already placed on the previous page,
                                ' their height is dropped. AreaActualHeight is zeroed so the
                                ' area's minimum height is not applied again on the new page.
                                If CurrentHeight > 0 Then
                                    CompleteHeight -= CurrentHeight
                                    AreaActualHeight = 0
                                End If
                                CurrentHeight = 0
                            End If
                            PrevPagePosition = vPagePosition
                        End If
                    End If

                    ' Tracks the lowest bottom edge (VertOffset + Height) among placed objects. It
                    ' is used only when the sub-area's height can grow.
                    Dim HeightGrowIncrement As Integer = 0

                    For Each DisplayObject In SubArea.DisplayObjects
                        Try
                            ''When we create a new page we maunally insert a PageHeader, here we add any report areas
                            Select Case DisplayObject.DisplayObjectType
                                Case DisplayObjectTypeEnum.SpecialField
                                    Dim SpecialField As SpecialField = DirectCast(DisplayObject, SpecialField)
                                    If SpecialField.Visible(Area.Report.EvaluateClassInstance, Area.DataRow) Then
                                        Select Case SpecialField.SpecialFieldType
                                            ' The page-number object gets empty text plus the
                                            ' field's Format and styling. Right alignment is
                                            ' measured from the right margin and ignores
                                            ' hPagePosition: with PageWidth 850, RightMargin 50,
                                            ' HorizOffset 10 and Width 100, Left is 690.
                                            Case SpecialFieldTypeEnum.PageNo
                                                Dim PageNo As New InsightRenderPageNo
                                                PageNo.Text = ""
                                                PageNo.Width = SpecialField.Width
                                                PageNo.Height = SpecialField.Height
                                                PageNo.TextAlignment = SpecialField.TextAlignment
                                                PageNo.FontFamilyName = SpecialField.FontFamilyName
                                                PageNo.FontSize = SpecialField.FontSize
                                                PageNo.FontStyle = SpecialField.FontStyle
                                                PageNo.FontWeight = SpecialField.FontWeight
                                                PageNo.TextDecoration = SpecialField.TextDecoration
                                                PageNo.Foreground = SpecialField.Foreground
                                                PageNo.Background = SpecialField.Background
                                                PageNo.Opacity = SpecialField.Opacity
                                                PageNo.TopBorder = SpecialField.TopBorder
                                                PageNo.BottomBorder = SpecialField.BottomBorder
                                                PageNo.LeftBorder = SpecialField.LeftBorder
                                                PageNo.RightBorder = SpecialField.RightBorder
                                                PageNo.BorderStroke = SpecialField.BorderStroke
                                                PageNo.BorderStrokeThickness = SpecialField.BorderStrokeThickness
                                                PageNo.Top = Design.TopMargin + vPagePosition + CurrentHeight + SpecialField.VertOffset
                                                If SpecialField.HorizontalAlignment = HorizontalAlignmentEnum.Left Then
                                                    PageNo.Left = hPagePosition + Design.LeftMargin + SpecialField.HorizOffset
                                                Else
                                                    PageNo.Left = Design.PageWidth - Design.RightMargin - SpecialField.HorizOffset - SpecialField.Width
                                                End If
                                                PageNo.Format = SpecialField.Format

                                                tmpZPageNo.Children.Add(PageNo)
                                                If SpecialField.VertOffset + SpecialField.Height > HeightGrowIncrement Then HeightGrowIncrement = SpecialField.VertOffset + SpecialField.Height
                                            Case SpecialFieldTypeEnum.CurrentDate


                                                ' Date fields and ordinary fields go through
                                                ' CreateBaseFieldLabel with the running offsets and
                                                ' the current page.
                                                CreateBaseFieldLabel(Level, Area, DisplayObject, CurrentHeight, HeightGrowIncrement, vPagePosition, hPagePosition, tmpZPageNo)


                                        End Select
                                    End If

                                Case DisplayObjectTypeEnum.DataField, DisplayObjectTypeEnum.TextField, DisplayObjectTypeEnum.SummaryField, DisplayObjectTypeEnum.LocalField, DisplayObjectTypeEnum.FormulaField

                                    CreateBaseFieldLabel(Level, Area, DisplayObject, CurrentHeight, HeightGrowIncrement, vPagePosition, hPagePosition, tmpZPageNo)


                                Case DisplayObjectTypeEnum.Shape
                                    Dim shape As BasicShape = CType(DisplayObject, BasicShape)

                                    Select Case shape.ShapeType

                                        Case ShapeTypeEnum.Rectangle

                                            ' PropertySetter runs before the visibility test, so
                                            ' data-driven properties are applied against this data
                                            ' row first.
                                            shape.PropertySetter.Execute(Area.Report.EvaluateClassInstance, Area.DataRow)
                                            If shape.Visible(Area.Report.EvaluateClassInstance, Area.DataRow) Then
                                                Dim shapeRect As InsightRenderRectangle = New InsightRenderRectangle
                                                shapeRect.Width = shape.Width
                                                shapeRect.Height = shape.Height
                                                shapeRect.Opacity = shape.Opacity
                                                shapeRect.Fill = shape.Background
                                                shapeRect.Stroke = shape.Foreground
                                                shapeRect.StrokeThickness = 1
                                                shapeRect.Top = Design.TopMargin + vPagePosition + CurrentHeight + shape.VertOffset
                                                shapeRect.Left = hPagePosition + Design.LeftMargin + shape.HorizOffset
                                                shapeRect.RadiusX = CType(shape, RectangleShape).RadiusX
                                                shapeRect.RadiusY = CType(shape, RectangleShape).RadiusY
                                                tmpZPageNo.Children.Add(shapeRect)
                                                ' A rectangle that does not end in this sub-area is
                                                ' registered as open. Its vertical offset is stored
                                                ' without the top margin, which NewPage relies on
                                                ' when computing height.
                                                If SubArea.Name <> shape.BottomSubArea Then
                                                    ShapeDrawings.Add(New ShapeDrawing(shape, shapeRect, vPagePosition + CurrentHeight + shape.VertOffset, hPagePosition + shape.HorizOffset))
                                                End If

                                            End If

                                        Case ShapeTypeEnum.Line

                                            ' The line is cloned under a prefixed name so that
                                            ' PropertySetter acts on the copy rather than on the
                                            ' definition object. The drawing is still registered
                                            ' with the original shape, so NewPage's name matching
                                            ' uses the definition name.
                                            Dim shapeline As BasicShape = New BasicShape(shape.Parent, CType(DisplayObject.DisplayObjectType, ShapeTypeEnum), "Modified_" & shape.Name)
                                            shape.CloneShape(shapeline)
                                            shapeline.PropertySetter.Execute(Area.Report.EvaluateClassInstance, Area.DataRow)
                                            If shapeline.Visible(Area.Report.EvaluateClassInstance, Area.DataRow) Then
                                                Dim shapeLn As InsightRenderLine = New InsightRenderLine
                                                shapeLn.Opacity = shapeline.Opacity
                                                shapeLn.Stroke = shapeline.Foreground
                                                ' Height doubles as stroke thickness, and Y2 is
                                                ' offset by Height-1, so a line of height 1 is
                                                ' horizontal with Y2 equal to Y1.
                                                shapeLn.StrokeThickness = shapeline.Height
                                                shapeLn.X1 = hPagePosition + Design.LeftMargin + shapeline.HorizOffset
                                                shapeLn.X2 = hPagePosition + Design.LeftMargin + shapeline.HorizOffset + shapeline.Width
                                                shapeLn.Y1 = Design.TopMargin + vPagePosition + CurrentHeight + shapeline.VertOffset
                                                shapeLn.Y2 = Design.TopMargin + vPagePosition + CurrentHeight + shapeline.VertOffset + shapeline.Height - 1 ''Height starts at 1
                                                tmpZPageNo.Children.Add(shapeLn)
                                                If SubArea.Name <> CType(shape, BasicShape).BottomSubArea Then
                                                    ShapeDrawings.Add(New ShapeDrawing(CType(DisplayObject, BasicShape), shapeLn, vPagePosition + CurrentHeight + DisplayObject.VertOffset, hPagePosition + DisplayObject.HorizOffset))
                                                End If

                                            End If
                                        Case ShapeTypeEnum.Chart
                                            '' Cannot render Charts to old style HTML
                                    End Select


                                Case DisplayObjectTypeEnum.SubReport
                                    Dim SubReport As SubReport = DirectCast(DisplayObject, SubReport)
                                    If SubReport.Visible(Area.Report.EvaluateClassInstance, Area.DataRow) Then
                                        ' ProcessDetailBands advances ReturnPos and
                                        ' SubReportPageNo by reference. If the subreport stays on
                                        ' this page, the growth is the distance moved: a start of
                                        ' 300 and a return of 420 give 120.
                                        ReturnPos = vPagePosition + CurrentHeight + SubReport.VertOffset
                                        Dim SubReportPageNo As Integer = CurrentPageNo
                                        ProcessDetailBands(CurrentHeightWithFill, Level + 1, SubReport.InsightSubReport, ReturnPos, hPagePosition + SubReport.HorizOffset, InsightRenderDocument, SubReportPageNo, NewPageReq, True, SubArea)
                                        If SubReportPageNo = CurrentPageNo Then
                                            Dim subreportGrowIncrement As Integer = ReturnPos - (vPagePosition + CurrentHeight + SubReport.VertOffset)
                                            If SubReport.VertOffset + subreportGrowIncrement > HeightGrowIncrement Then HeightGrowIncrement = SubReport.VertOffset + subreportGrowIncrement
                                        Else
                                            ' If the subreport ended on a later page, that page
                                            ' records the furthest offset reached, the sub-area
                                            ' and the area. The checks at the top of this loop and
                                            ' NewPage's reuse branch then continue from there.
                                            If ReturnPos > InsightRenderDocument.Pages(SubReportPageNo - 1).ExpandedVOffset Then InsightRenderDocument.Pages(SubReportPageNo - 1).ExpandedVOffset = ReturnPos
                                            InsightRenderDocument.Pages(SubReportPageNo - 1).ExpandedSubArea = SubArea
                                            InsightRenderDocument.Pages(SubReportPageNo - 1).ExpandedArea = Area
                                            HeightGrowIncrement = InsightRenderDocument.Pages(SubReportPageNo - 1).ExpandedVOffset
                                            AreaActualHeight = 0
                                        End If
                                    End If
                                Case DisplayObjectTypeEnum.Image
                                    Dim objImage As ImageDisplay = DirectCast(DisplayObject, ImageDisplay)
                                    If objImage.Visible(Area.Report.EvaluateClassInstance, Area.DataRow) Then
                                        Dim shapeIm As InsightRenderImage = New InsightRenderImage
                                        shapeIm.Opacity = DisplayObject.Opacity
                                        shapeIm.Width = DisplayObject.Width
                                        shapeIm.Height = DisplayObject.Height
                                        shapeIm.ImageName = CType(DisplayObject, ImageDisplay).ImageKey
                                        shapeIm.Top = Design.TopMargin + vPagePosition + CurrentHeight + objImage.VertOffset
                                        shapeIm.Left = hPagePosition + Design.LeftMargin + objImage.HorizOffset
                                        tmpZPageNo.Children.Add(shapeIm)
                                        If DisplayObject.VertOffset + DisplayObject.Height > HeightGrowIncrement Then HeightGrowIncrement = DisplayObject.VertOffset + DisplayObject.Height
                                    End If
                            End Select
                        Catch ex As Exception
                            ' A failing display object is reported, and the loop goes on with the
                            ' next object.
                            BaseViewModel.DisplayErrorMessage("AddReportArea", ex.Message)
                        End Try
                        SubAreaNum += 1


                    Next

                    ' A sub-area that can grow takes the lowest object bottom as its height;
                    ' otherwise its fixed height is used.
                    If SubArea.HeightCanGrow Then
                        CurrentHeight += HeightGrowIncrement
                        CompleteHeight += HeightGrowIncrement

                    Else


                        CurrentHeight += SubArea.Height
                        CompleteHeight += SubArea.Height
                    End If
                End If
            Next
            ''Area Height Grow switched on, then we just replace the minimum area height if the actual Height is bigger

            ResolveGreaterValue(CompleteHeight, AreaActualHeight)
            ' After any breaks, CompleteHeight covers only the part of the area on the final page,
            ' so vPagePosition lands just below it.
            vPagePosition += CompleteHeight
        End If

        Return PrevPagePosition

    End Function

End Class
