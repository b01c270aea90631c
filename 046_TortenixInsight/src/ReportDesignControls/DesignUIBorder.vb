' Draws the border decoration around a report design element as a Canvas overlay placed inside the
' element's UI object at its top-left corner. Eight Line shapes and eight three-point Polyline
' corners are created once and reused. UpdateBorders repositions, restyles and shows or hides them
' from the element's current border settings. A SingleLine or DoubleLine side uses the inner set,
' one unit outside the element's edges, and a DoubleLine side also adds the outer set three units
' out. Charts get only the inner set, switched by a single flag, and a size change on the owning
' UI object resizes the canvas and redraws everything.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Shapes
Imports Tortenix.Insight.ReportTypes
Namespace ReportDesignControls
''' <summary>
''' Inherits Canvas so the child shapes can be placed by absolute coordinates, including negative
''' ones that fall outside the canvas's own bounds, which a Canvas does not clip by default.
''' </summary>
Public Class DesignUIBorder
    Inherits Canvas

    ''' <summary>
    ''' Owning UI element. It is declared WithEvents so its SizeChanged event reaches the handler at
    ''' the bottom of the class, and every property below reads the report model through its
    ''' DisplayObject.
    ''' </summary>
    Private WithEvents m_ReportUIDisplayObject As DesignUIDisplayObject
    ''' <summary>
    ''' Inner lines sit one unit outside each edge and outer lines three units outside. Each one is
    ''' positioned by UpdateLine and shown or hidden through Visibility, never added or removed
    ''' after construction.
    ''' </summary>
    Private OuterTopLine As New Line
    Private OuterBottomLine As New Line
    Private OuterLeftLine As New Line
    Private OuterRightLine As New Line
    Private InnerTopLine As New Line
    Private InnerBottomLine As New Line
    Private InnerLeftLine As New Line
    Private InnerRightLine As New Line

    ''' <summary>
    ''' Corner polylines close the gap at each corner, because the side lines start at 0 or 1 along
    ''' their axis and stop at the far edge instead of meeting the perpendicular line.
    ''' </summary>
    Private OuterTopLeftCorner As New Polyline
    Private OuterBottomLeftCorner As New Polyline
    Private OuterTopRightCorner As New Polyline
    Private OuterBottomRightCorner As New Polyline

    Private InnerTopLeftCorner As New Polyline
    Private InnerBottomLeftCorner As New Polyline
    Private InnerTopRightCorner As New Polyline
    Private InnerBottomRightCorner As New Polyline

    ''' <summary>
    ''' Returns the display object as a field only for the six field kinds and Nothing for anything
    ''' else, so a caller must know the object type before using the result.
    ''' </summary>
    Private ReadOnly Property Field As BaseField
        Get
            Select Case m_ReportUIDisplayObject.DisplayObject.DisplayObjectType
                Case DisplayObjectTypeEnum.DataField, DisplayObjectTypeEnum.TextField, DisplayObjectTypeEnum.SummaryField, DisplayObjectTypeEnum.LocalField, DisplayObjectTypeEnum.FormulaField, DisplayObjectTypeEnum.SpecialField
                    Return m_ReportUIDisplayObject.DisplayObject
                Case Else
                    Return Nothing
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Nested check: the object must be a Shape and, once cast to BasicShape, have ShapeType Chart.
    ''' Any other shape or object type gives Nothing.
    ''' </summary>
    Private ReadOnly Property ChartShape As ChartShape
        Get
            Select Case m_ReportUIDisplayObject.DisplayObject.DisplayObjectType
                Case DisplayObjectTypeEnum.Shape
                    Select Case CType(m_ReportUIDisplayObject.DisplayObject, BasicShape).ShapeType
                        Case ShapeTypeEnum.Chart
                            Return CType(m_ReportUIDisplayObject.DisplayObject, ChartShape)
                        Case Else
                            Return Nothing
                    End Select
                Case Else
                    Return Nothing
            End Select

        End Get
    End Property

    Private ReadOnly Property DisplayObjectType As DisplayObjectTypeEnum
        Get
            Return m_ReportUIDisplayObject.DisplayObject.DisplayObjectType
        End Get
    End Property

    ''' <summary>
    ''' Returns the display object only when it is a subreport, otherwise Nothing.
    ''' </summary>
    Private ReadOnly Property SubReport As SubReport
        Get
            Select Case m_ReportUIDisplayObject.DisplayObject.DisplayObjectType
                Case DisplayObjectTypeEnum.SubReport
                    Return m_ReportUIDisplayObject.DisplayObject
                Case Else
                    Return Nothing
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Casts without a type check. Both Draw methods read this for every non-shape object, so any
    ''' such object must implement IDisplayObjectsBorder.
    ''' </summary>
    Private ReadOnly Property DisplayObjectBorder As IDisplayObjectsBorder
        Get
            Return CType(m_ReportUIDisplayObject.DisplayObject, IDisplayObjectsBorder)
        End Get
    End Property

    ''' <summary>
    ''' Model object behind the UI element. Its Width and Height, not the canvas's, set every border
    ''' coordinate.
    ''' </summary>
    Private ReadOnly Property DisplayObject As DisplayObject
        Get
            Return m_ReportUIDisplayObject.DisplayObject
        End Get
    End Property

    ''' <summary>
    ''' Puts all sixteen shapes into this canvas, attaches the canvas to the owner and matches its
    ''' size. Only fields and charts are drawn immediately; other object types get their first
    ''' drawing on the owner's next SizeChanged.
    ''' </summary>
    Public Sub New(ReportUIDisplayObject As DesignUIDisplayObject)
        m_ReportUIDisplayObject = ReportUIDisplayObject

        ' Children are added in a fixed order. Later children render above earlier ones, so the
        ' corners draw over the side lines where they touch.
        Me.Children.Add(OuterTopLine)
        Me.Children.Add(OuterBottomLine)
        Me.Children.Add(OuterLeftLine)
        Me.Children.Add(OuterRightLine)
        Me.Children.Add(InnerTopLine)
        Me.Children.Add(InnerBottomLine)
        Me.Children.Add(InnerLeftLine)
        Me.Children.Add(InnerRightLine)

        Me.Children.Add(OuterTopLeftCorner)
        Me.Children.Add(OuterBottomLeftCorner)
        Me.Children.Add(OuterTopRightCorner)
        Me.Children.Add(OuterBottomRightCorner)
        Me.Children.Add(InnerTopLeftCorner)
        Me.Children.Add(InnerBottomLeftCorner)
        Me.Children.Add(InnerTopRightCorner)
        Me.Children.Add(InnerBottomRightCorner)

        ' Adding itself to the owner's Children makes the owner the visual parent. The owner's
        ' Width and Height are then copied onto this canvas.
        Me.m_ReportUIDisplayObject.Children.Add(Me)

        ' Pins the overlay to the owner's origin when the owner lays out children as a Canvas, so
        ' border coordinates are relative to the element's top-left corner.
        Canvas.SetLeft(Me, 0)
        Canvas.SetTop(Me, 0)

        Me.Width = m_ReportUIDisplayObject.Width
        Me.Height = m_ReportUIDisplayObject.Height

        Select Case DisplayObjectType
            Case DisplayObjectTypeEnum.DataField, DisplayObjectTypeEnum.TextField, DisplayObjectTypeEnum.SummaryField, DisplayObjectTypeEnum.LocalField, DisplayObjectTypeEnum.FormulaField, DisplayObjectTypeEnum.SpecialField
                ' A brush whose string form is #00FFFFFF has alpha zero and would draw nothing, so
                ' it is replaced by the field's foreground brush. Any other stroke is kept. This
                ' changes the model object, not just the drawing.
                If Field.BorderStroke.ToString = "#00FFFFFF" Then Field.BorderStroke = Field.Foreground

                UpdateBorders()

            Case DisplayObjectTypeEnum.Shape
                Select Case CType(m_ReportUIDisplayObject.DisplayObject, BasicShape).ShapeType
                    Case ShapeTypeEnum.Chart
                        ' Same transparent-stroke check as for fields, applied to the chart's
                        ' border stroke before the first draw.
                        If Me.ChartShape.BorderStroke.ToString = "#00FFFFFF" Then Me.ChartShape.BorderStroke = Field.Foreground

                        UpdateBorders()

                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Redraw entry point. Nothing in this class watches the border settings, so callers change
    ''' them on the model and then call this. The outer and inner passes touch separate shapes, so
    ''' their order does not change the result.
    ''' </summary>
    Public Sub UpdateBorders()
        Me.DrawOuterBorder()
        Me.DrawInnerBorder()
    End Sub

    ''' <summary>
    ''' Only DoubleLine sides get an outer line, three units outside the edge. For a 100 by 40
    ''' object with every side DoubleLine: top runs (0,-3) to (100,-3), bottom (0,43) to (100,43),
    ''' left at x=-3 from y=1 to 40, right at x=103 from y=1 to 40.
    ''' </summary>
    Private Sub DrawOuterBorder()
        ' Shapes, charts included, never get an outer border, and the method leaves the outer
        ' shapes as they were.
        Select Case DisplayObjectType
            Case DisplayObjectTypeEnum.Shape
                Exit Sub
        End Select

        'TOP BORDER
        If DisplayObjectBorder.TopBorder = BorderTypeEnum.DoubleLine Then
            ' UpdateLine takes X1, X2, Y1, Y2 in that order, unlike UpdateCorner, which takes
            ' point pairs. Here both Y values are -3, giving a horizontal line.
            UpdateLine(OuterTopLine, DisplayObjectBorder.BorderStroke, 0, DisplayObject.Width, -3, -3, DisplayObjectBorder.BorderStrokeThickness)
            Me.OuterTopLine.Visibility = Windows.Visibility.Visible
        Else
            Me.OuterTopLine.Visibility = Windows.Visibility.Hidden
        End If

        'BOTTOM BORDER
        If DisplayObjectBorder.BottomBorder = BorderTypeEnum.DoubleLine Then
            UpdateLine(OuterBottomLine, DisplayObjectBorder.BorderStroke, 0, DisplayObject.Width, DisplayObject.Height + 3, DisplayObject.Height + 3, DisplayObjectBorder.BorderStrokeThickness)
            Me.OuterBottomLine.Visibility = Windows.Visibility.Visible
        Else
            Me.OuterBottomLine.Visibility = Windows.Visibility.Hidden
        End If

        'LEFT BORDER
        If DisplayObjectBorder.LeftBorder = BorderTypeEnum.DoubleLine Then
            ' Vertical sides start at y=1, not 0, leaving that first unit to the corner polyline.
            UpdateLine(OuterLeftLine, DisplayObjectBorder.BorderStroke, -3, -3, 1, DisplayObject.Height, DisplayObjectBorder.BorderStrokeThickness)
            Me.OuterLeftLine.Visibility = Windows.Visibility.Visible
        Else
            Me.OuterLeftLine.Visibility = Windows.Visibility.Hidden
        End If

        'RIGHT BORDER
        If DisplayObjectBorder.RightBorder = BorderTypeEnum.DoubleLine Then
            UpdateLine(OuterRightLine, DisplayObjectBorder.BorderStroke, DisplayObject.Width + 3, DisplayObject.Width + 3, 1, DisplayObject.Height, DisplayObjectBorder.BorderStrokeThickness)
            Me.OuterRightLine.Visibility = Windows.Visibility.Visible
        Else
            Me.OuterRightLine.Visibility = Windows.Visibility.Hidden
        End If

        'TOP LEFT CORNER
        If DisplayObjectBorder.TopBorder = BorderTypeEnum.DoubleLine And DisplayObjectBorder.LeftBorder = BorderTypeEnum.DoubleLine Then
            ' Shown only when both adjoining sides are DoubleLine. Points (-3,1), (-3,-3), (0,-3)
            ' join the left line's top end to the top line's left end.
            UpdateCorner(OuterTopLeftCorner, DisplayObjectBorder.BorderStroke, -3, 1, -3, -3, 0, -3, DisplayObjectBorder.BorderStrokeThickness)
            Me.OuterTopLeftCorner.Visibility = Windows.Visibility.Visible
        Else
            Me.OuterTopLeftCorner.Visibility = Windows.Visibility.Hidden
        End If

        'Top Right Corner
        If DisplayObjectBorder.TopBorder = BorderTypeEnum.DoubleLine And DisplayObjectBorder.RightBorder = BorderTypeEnum.DoubleLine Then
            ' Top-right for width 100: (100,-3), (103,-3), (103,1). It bridges the top line's end
            ' at x=100 and the right line's start at y=1.
            UpdateCorner(OuterTopRightCorner, DisplayObjectBorder.BorderStroke, DisplayObject.Width, -3, DisplayObject.Width + 3, -3, DisplayObject.Width + 3, 1, DisplayObjectBorder.BorderStrokeThickness)
            Me.OuterTopRightCorner.Visibility = Windows.Visibility.Visible
        Else
            Me.OuterTopRightCorner.Visibility = Windows.Visibility.Hidden
        End If

        'Bottom Left Corner
        If DisplayObjectBorder.BottomBorder = BorderTypeEnum.DoubleLine And DisplayObjectBorder.LeftBorder = BorderTypeEnum.DoubleLine Then
            ' Bottom-left for height 40: (-3,40), (-3,43), (0,43).
            UpdateCorner(OuterBottomLeftCorner, DisplayObjectBorder.BorderStroke, -3, DisplayObject.Height, -3, DisplayObject.Height + 3, 0, DisplayObject.Height + 3, DisplayObjectBorder.BorderStrokeThickness)
            Me.OuterBottomLeftCorner.Visibility = Windows.Visibility.Visible
        Else
            Me.OuterBottomLeftCorner.Visibility = Windows.Visibility.Hidden
        End If

        'Bottom Right Corner
        If DisplayObjectBorder.BottomBorder = BorderTypeEnum.DoubleLine And DisplayObjectBorder.RightBorder = BorderTypeEnum.DoubleLine Then
            ' Bottom-right for a 100 by 40 object: (100,43), (103,43), (103,40).
            UpdateCorner(OuterBottomRightCorner, DisplayObjectBorder.BorderStroke, DisplayObject.Width, DisplayObject.Height + 3, DisplayObject.Width + 3, DisplayObject.Height + 3, DisplayObject.Width + 3, DisplayObject.Height, DisplayObjectBorder.BorderStrokeThickness)
            Me.OuterBottomRightCorner.Visibility = Windows.Visibility.Visible
        Else
            Me.OuterBottomRightCorner.Visibility = Windows.Visibility.Hidden
        End If
    End Sub

    ''' <summary>
    ''' The inner border sits one unit outside each edge and is drawn for any side set to SingleLine
    ''' or DoubleLine. A double border is therefore this inner line plus the outer one two units
    ''' further out. Charts take a separate branch that ignores the per-side settings.
    ''' </summary>
    Private Sub DrawInnerBorder()
        Select Case DisplayObjectType
            Case DisplayObjectTypeEnum.Shape
                Select Case CType(m_ReportUIDisplayObject.DisplayObject, BasicShape).ShapeType
                    Case ShapeTypeEnum.Chart
                        ' A chart's border is all or nothing. ChartBorder True shows all four
                        ' sides and corners with the chart's own stroke and thickness, and False
                        ' hides all eight. Non-chart shapes fall through the inner Select without
                        ' touching any shape.
                        If Me.ChartShape.ChartBorder = True Then

                            UpdateLine(InnerTopLine, Me.ChartShape.BorderStroke, 0, DisplayObject.Width, -1, -1, Me.ChartShape.BorderStrokeThickness)
                            UpdateLine(InnerBottomLine, Me.ChartShape.BorderStroke, 0, DisplayObject.Width, DisplayObject.Height + 1, DisplayObject.Height + 1, Me.ChartShape.BorderStrokeThickness)

                            UpdateLine(InnerLeftLine, Me.ChartShape.BorderStroke, -1, -1, 1, DisplayObject.Height, Me.ChartShape.BorderStrokeThickness)
                            UpdateLine(InnerRightLine, Me.ChartShape.BorderStroke, DisplayObject.Width + 1, DisplayObject.Width + 1, 1, DisplayObject.Height, Me.ChartShape.BorderStrokeThickness)

                            UpdateCorner(InnerTopLeftCorner, Me.ChartShape.BorderStroke, -1, 1, -1, -1, 0, -1, Me.ChartShape.BorderStrokeThickness)
                            UpdateCorner(InnerTopRightCorner, Me.ChartShape.BorderStroke, DisplayObject.Width, -1, DisplayObject.Width + 1, -1, DisplayObject.Width + 1, 1, Me.ChartShape.BorderStrokeThickness)
                            UpdateCorner(InnerBottomLeftCorner, Me.ChartShape.BorderStroke, -1, DisplayObject.Height, -1, DisplayObject.Height + 1, 0, DisplayObject.Height + 1, Me.ChartShape.BorderStrokeThickness)
                            UpdateCorner(InnerBottomRightCorner, Me.ChartShape.BorderStroke, DisplayObject.Width, DisplayObject.Height + 1, DisplayObject.Width + 1, DisplayObject.Height + 1, DisplayObject.Width + 1, DisplayObject.Height, Me.ChartShape.BorderStrokeThickness)

                            InnerBottomRightCorner.Visibility = Windows.Visibility.Visible
                            InnerBottomLeftCorner.Visibility = Windows.Visibility.Visible
                            InnerTopRightCorner.Visibility = Windows.Visibility.Visible
                            InnerTopLeftCorner.Visibility = Windows.Visibility.Visible

                            InnerTopLine.Visibility = Windows.Visibility.Visible
                            InnerRightLine.Visibility = Windows.Visibility.Visible
                            InnerLeftLine.Visibility = Windows.Visibility.Visible
                            InnerBottomLine.Visibility = Windows.Visibility.Visible
                        Else
                            InnerBottomRightCorner.Visibility = Windows.Visibility.Hidden
                            InnerBottomLeftCorner.Visibility = Windows.Visibility.Hidden
                            InnerTopRightCorner.Visibility = Windows.Visibility.Hidden
                            InnerTopLeftCorner.Visibility = Windows.Visibility.Hidden

                            InnerTopLine.Visibility = Windows.Visibility.Hidden
                            InnerRightLine.Visibility = Windows.Visibility.Hidden
                            InnerLeftLine.Visibility = Windows.Visibility.Hidden
                            InnerBottomLine.Visibility = Windows.Visibility.Hidden
                        End If
                End Select


                ' Every shape leaves here, so the per-side logic below runs only for non-shape
                ' objects.
                Exit Sub
        End Select

        'TOP BORDER
        If DisplayObjectBorder.TopBorder = BorderTypeEnum.SingleLine Or DisplayObjectBorder.TopBorder = BorderTypeEnum.DoubleLine Then
            ' For a 100 by 40 object the top line runs (0,-1) to (100,-1). The bottom sits at
            ' y=41, the left at x=-1 and the right at x=101.
            UpdateLine(InnerTopLine, DisplayObjectBorder.BorderStroke, 0, DisplayObject.Width, -1, -1, DisplayObjectBorder.BorderStrokeThickness)
            Me.InnerTopLine.Visibility = Windows.Visibility.Visible
        Else
            Me.InnerTopLine.Visibility = Windows.Visibility.Hidden
        End If

        'BOTTOM BORDER
        If DisplayObjectBorder.BottomBorder = BorderTypeEnum.SingleLine Or DisplayObjectBorder.BottomBorder = BorderTypeEnum.DoubleLine Then
            UpdateLine(InnerBottomLine, DisplayObjectBorder.BorderStroke, 0, DisplayObject.Width, DisplayObject.Height + 1, DisplayObject.Height + 1, DisplayObjectBorder.BorderStrokeThickness)
            Me.InnerBottomLine.Visibility = Windows.Visibility.Visible
        Else
            Me.InnerBottomLine.Visibility = Windows.Visibility.Hidden
        End If

        'LEFT BORDER
        If DisplayObjectBorder.LeftBorder = BorderTypeEnum.SingleLine Or DisplayObjectBorder.LeftBorder = BorderTypeEnum.DoubleLine Then
            UpdateLine(InnerLeftLine, DisplayObjectBorder.BorderStroke, -1, -1, 1, DisplayObject.Height, DisplayObjectBorder.BorderStrokeThickness)
            Me.InnerLeftLine.Visibility = Windows.Visibility.Visible
        Else
            Me.InnerLeftLine.Visibility = Windows.Visibility.Hidden
        End If

        'RIGHT BORDER
        If DisplayObjectBorder.RightBorder = BorderTypeEnum.SingleLine Or DisplayObjectBorder.RightBorder = BorderTypeEnum.DoubleLine Then
            UpdateLine(InnerRightLine, DisplayObjectBorder.BorderStroke, DisplayObject.Width + 1, DisplayObject.Width + 1, 1, DisplayObject.Height, DisplayObjectBorder.BorderStrokeThickness)
            Me.InnerRightLine.Visibility = Windows.Visibility.Visible
        Else
            Me.InnerRightLine.Visibility = Windows.Visibility.Hidden
        End If

        'TOP LEFT CORNER
        If (DisplayObjectBorder.TopBorder = BorderTypeEnum.SingleLine Or DisplayObjectBorder.TopBorder = BorderTypeEnum.DoubleLine) _
            And (DisplayObjectBorder.LeftBorder = BorderTypeEnum.SingleLine Or DisplayObjectBorder.LeftBorder = BorderTypeEnum.DoubleLine) Then
            ' Each adjoining side is judged on its own, so a SingleLine top with a DoubleLine left
            ' still gets this corner. Points are (-1,1), (-1,-1), (0,-1).
            UpdateCorner(InnerTopLeftCorner, DisplayObjectBorder.BorderStroke, -1, 1, -1, -1, 0, -1, DisplayObjectBorder.BorderStrokeThickness)
            Me.InnerTopLeftCorner.Visibility = Windows.Visibility.Visible
        Else
            Me.InnerTopLeftCorner.Visibility = Windows.Visibility.Hidden
        End If

        'Top Right Corner
        If (DisplayObjectBorder.TopBorder = BorderTypeEnum.SingleLine Or DisplayObjectBorder.TopBorder = BorderTypeEnum.DoubleLine) _
            And (DisplayObjectBorder.RightBorder = BorderTypeEnum.SingleLine Or DisplayObjectBorder.RightBorder = BorderTypeEnum.DoubleLine) Then
            ' Top-right for width 100: (100,-1), (101,-1), (101,1).
            UpdateCorner(InnerTopRightCorner, DisplayObjectBorder.BorderStroke, DisplayObject.Width, -1, DisplayObject.Width + 1, -1, DisplayObject.Width + 1, 1, DisplayObjectBorder.BorderStrokeThickness)
            Me.InnerTopRightCorner.Visibility = Windows.Visibility.Visible
        Else
            Me.InnerTopRightCorner.Visibility = Windows.Visibility.Hidden
        End If

        'Bottom Left Corner
        If (DisplayObjectBorder.BottomBorder = BorderTypeEnum.SingleLine Or DisplayObjectBorder.BottomBorder = BorderTypeEnum.DoubleLine) _
            And (DisplayObjectBorder.LeftBorder = BorderTypeEnum.SingleLine Or DisplayObjectBorder.LeftBorder = BorderTypeEnum.DoubleLine) Then
            ' Bottom-left for height 40: (-1,40), (-1,41), (0,41).
            UpdateCorner(InnerBottomLeftCorner, DisplayObjectBorder.BorderStroke, -1, DisplayObject.Height, -1, DisplayObject.Height + 1, 0, DisplayObject.Height + 1, DisplayObjectBorder.BorderStrokeThickness)
            Me.InnerBottomLeftCorner.Visibility = Windows.Visibility.Visible
        Else
            Me.InnerBottomLeftCorner.Visibility = Windows.Visibility.Hidden
        End If

        'Bottom Right Corner
        If (DisplayObjectBorder.BottomBorder = BorderTypeEnum.SingleLine Or DisplayObjectBorder.BottomBorder = BorderTypeEnum.DoubleLine) _
            And (DisplayObjectBorder.RightBorder = BorderTypeEnum.SingleLine Or DisplayObjectBorder.RightBorder = BorderTypeEnum.DoubleLine) Then
            ' Bottom-right for a 100 by 40 object: (100,41), (101,41), (101,40).
            UpdateCorner(InnerBottomRightCorner, DisplayObjectBorder.BorderStroke, DisplayObject.Width, DisplayObject.Height + 1, DisplayObject.Width + 1, DisplayObject.Height + 1, DisplayObject.Width + 1, DisplayObject.Height, DisplayObjectBorder.BorderStrokeThickness)
            Me.InnerBottomRightCorner.Visibility = Windows.Visibility.Visible
        Else
            Me.InnerBottomRightCorner.Visibility = Windows.Visibility.Hidden
        End If
    End Sub

    ''' <summary>
    ''' Applies stroke, endpoints and thickness to an existing Line in place, so the same instance
    ''' is reused on every redraw. Opacity is set back to fully opaque on each call. The parameters
    ''' are Integer, so endpoints land on whole units.
    ''' </summary>
    Protected Friend Sub UpdateLine(ByVal Line As Line, _
                                    ByVal Stroke As Media.Brush, _
                                    ByVal X1 As Integer, _
                                    ByVal X2 As Integer, _
                                    ByVal Y1 As Integer, _
                                    ByVal Y2 As Integer, _
                                    ByVal StrokeThickness As Double)

        Line.Stroke = Stroke
        Line.X1 = X1
        Line.X2 = X2
        Line.Y1 = Y1
        Line.Y2 = Y2
        Line.Opacity = 1
        Line.StrokeThickness = StrokeThickness
    End Sub

    ''' <summary>
    ''' Replaces the polyline's points with a new three-point collection on each call instead of
    ''' editing the old one. Points are passed as (X1,Y1), (X2,Y2), (X3,Y3), with the middle point
    ''' as the corner's vertex. FillRule only affects a fill, and no fill is set here.
    ''' </summary>
    Protected Friend Sub UpdateCorner(ByVal Corner As Polyline, _
                                      ByVal Stroke As Media.Brush, _
                                      ByVal X1 As Integer, _
                                      ByVal Y1 As Integer, _
                                      ByVal X2 As Integer, _
                                      ByVal Y2 As Integer, _
                                      ByVal X3 As Integer, _
                                      ByVal Y3 As Integer, _
                                      ByVal StrokeThickness As Double)

        Corner.Stroke = Stroke
        Corner.StrokeThickness = StrokeThickness
        Corner.FillRule = Media.FillRule.EvenOdd
        Dim PointCollection As New Media.PointCollection
        PointCollection.Add(New Windows.Point(X1, Y1))
        PointCollection.Add(New Windows.Point(X2, Y2))
        PointCollection.Add(New Windows.Point(X3, Y3))
        Corner.Points = PointCollection

    End Sub

    ''' <summary>
    ''' Keeps the overlay the same size as its owner and redraws, recomputing every coordinate from
    ''' the model's Width and Height. For object types the constructor skips, this is also the first
    ''' drawing.
    ''' </summary>
    Private Sub m_ReportUIDisplayObject_SizeChanged(sender As System.Object, e As System.Windows.SizeChangedEventArgs) Handles m_ReportUIDisplayObject.SizeChanged
        Me.Width = m_ReportUIDisplayObject.Width
        Me.Height = m_ReportUIDisplayObject.Height
        UpdateBorders()
    End Sub

End Class
End Namespace
