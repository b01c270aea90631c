' Provides two pieces of the report design surface. DesignUIMoveMask is a Canvas laid over a
' DesignUICanvas. OutlineSelected measures the bounding box of the selected display objects and
' puts four red guide lines on its edges. The Adjust methods then shift those edges by offsets
' from that stored box during a drag or resize, and each shift re-runs a scan that shows blue
' match lines where unselected objects share an edge with the box, so OutlineSelected must run
' before any Adjust call. DesignUIReport draws a report page and its margin outline, styled from
' the report's settings.
Option Explicit On
Option Strict On

Namespace ReportDesignControls

  ''' <summary>
  ''' Holds eight Line children and two copies of the box edges in design-canvas units: org is the
  ''' box found by OutlineSelected, and cur is where the edges currently stand.
  ''' </summary>
  Public Class DesignUIMoveMask
    Inherits System.Windows.Controls.Canvas

    ''' <summary>
    ''' The host canvas; it supplies the selection list, the children scanned for matches, and the
    ''' width and height the guide lines span.
    ''' </summary>
    Private ParentCanvas As DesignUICanvas
    Private LeftLine As System.Windows.Shapes.Line
    Private RightLine As System.Windows.Shapes.Line
    Private TopLine As System.Windows.Shapes.Line
    Private BottomLine As System.Windows.Shapes.Line

    Private LeftMatchLine As System.Windows.Shapes.Line
    Private RightMatchLine As System.Windows.Shapes.Line
    Private TopMatchLine As System.Windows.Shapes.Line
    Private BottomMatchLine As System.Windows.Shapes.Line

    ''' <summary>
    ''' -32767 marks an edge as not yet found. The edges keep it after OutlineSelected when no
    ''' display object is selected, and AdjustMask tests for it.
    ''' </summary>
    Private orgLeftPoint, orgRightPoint, orgTopPoint, orgBottomPoint As Int16
    Private curLeftPoint, curRightPoint, curTopPoint, curBottomPoint As Int16

    ''' <summary>
    ''' Adds the mask to the drag canvas first, then creates each line at the mask origin with zero
    ''' length; OutlineSelected and FindMatchingFields later set their positions and lengths.
    ''' </summary>
    Sub New(ByVal DragCanvas As DesignUICanvas)

      ParentCanvas = DragCanvas

      ParentCanvas.Children.Add(Me)

      ' The red guide lines are thin and half transparent, so objects under them stay visible.
      LeftLine = New System.Windows.Shapes.Line
      LeftLine.Stroke = System.Windows.Media.Brushes.Red
      LeftLine.X1 = 0
      LeftLine.X2 = 0
      LeftLine.Y1 = 0
      LeftLine.Y2 = 0
      LeftLine.Opacity = 0.5
      LeftLine.StrokeThickness = 0.5
      System.Windows.Controls.Canvas.SetTop(LeftLine, 0)
      System.Windows.Controls.Canvas.SetLeft(LeftLine, 0)
      Children.Add(LeftLine)

      RightLine = New System.Windows.Shapes.Line
      RightLine.Stroke = System.Windows.Media.Brushes.Red
      RightLine.X1 = 0
      RightLine.X2 = 0
      RightLine.Y1 = 0
      RightLine.Y2 = 0
      RightLine.Opacity = 0.5
      RightLine.StrokeThickness = 0.5
      System.Windows.Controls.Canvas.SetTop(RightLine, 0)
      System.Windows.Controls.Canvas.SetLeft(RightLine, 0)
      Children.Add(RightLine)

      TopLine = New System.Windows.Shapes.Line
      TopLine.Stroke = System.Windows.Media.Brushes.Red
      TopLine.X1 = 0
      TopLine.X2 = 0
      TopLine.Y1 = 0
      TopLine.Y2 = 0
      TopLine.Opacity = 0.5
      TopLine.StrokeThickness = 0.5
      System.Windows.Controls.Canvas.SetTop(TopLine, 0)
      System.Windows.Controls.Canvas.SetLeft(TopLine, 0)
      Children.Add(TopLine)

      BottomLine = New System.Windows.Shapes.Line
      BottomLine.Stroke = System.Windows.Media.Brushes.Red
      BottomLine.X1 = 0
      BottomLine.X2 = 0
      BottomLine.Y1 = 0
      BottomLine.Y2 = 0
      BottomLine.Opacity = 0.5
      BottomLine.StrokeThickness = 0.5
      System.Windows.Controls.Canvas.SetTop(BottomLine, 0)
      System.Windows.Controls.Canvas.SetLeft(BottomLine, 0)
      Children.Add(BottomLine)

      ' The blue match lines are opaque but start hidden; FindMatchingFields shows each one only
      ' when an unselected object lines up with that edge.
      LeftMatchLine = New System.Windows.Shapes.Line
      LeftMatchLine.Stroke = System.Windows.Media.Brushes.Blue
      LeftMatchLine.X1 = 0
      LeftMatchLine.X2 = 0
      LeftMatchLine.Y1 = 0
      LeftMatchLine.Y2 = 0
      LeftMatchLine.Opacity = 1
      LeftMatchLine.StrokeThickness = 1
      LeftMatchLine.Visibility = Windows.Visibility.Hidden
      System.Windows.Controls.Canvas.SetTop(LeftMatchLine, 0)
      System.Windows.Controls.Canvas.SetLeft(LeftMatchLine, 0)
      Children.Add(LeftMatchLine)

      RightMatchLine = New System.Windows.Shapes.Line
      RightMatchLine.Stroke = System.Windows.Media.Brushes.Blue
      RightMatchLine.X1 = 0
      RightMatchLine.X2 = 0
      RightMatchLine.Y1 = 0
      RightMatchLine.Y2 = 0
      RightMatchLine.Opacity = 1
      RightMatchLine.StrokeThickness = 1
      RightMatchLine.Visibility = Windows.Visibility.Hidden
      System.Windows.Controls.Canvas.SetTop(RightMatchLine, 0)
      System.Windows.Controls.Canvas.SetLeft(RightMatchLine, 0)
      Children.Add(RightMatchLine)

      TopMatchLine = New System.Windows.Shapes.Line
      TopMatchLine.Stroke = System.Windows.Media.Brushes.Blue
      TopMatchLine.X1 = 0
      TopMatchLine.X2 = 0
      TopMatchLine.Y1 = 0
      TopMatchLine.Y2 = 0
      TopMatchLine.Opacity = 1
      TopMatchLine.StrokeThickness = 1
      TopMatchLine.Visibility = Windows.Visibility.Hidden
      System.Windows.Controls.Canvas.SetTop(TopMatchLine, 0)
      System.Windows.Controls.Canvas.SetLeft(TopMatchLine, 0)
      Children.Add(TopMatchLine)

      BottomMatchLine = New System.Windows.Shapes.Line
      BottomMatchLine.Stroke = System.Windows.Media.Brushes.Blue
      BottomMatchLine.X1 = 0
      BottomMatchLine.X2 = 0
      BottomMatchLine.Y1 = 0
      BottomMatchLine.Y2 = 0
      BottomMatchLine.Opacity = 1
      BottomMatchLine.StrokeThickness = 1
      BottomMatchLine.Visibility = Windows.Visibility.Hidden
      System.Windows.Controls.Canvas.SetTop(BottomMatchLine, 0)
      System.Windows.Controls.Canvas.SetLeft(BottomMatchLine, 0)
      Children.Add(BottomMatchLine)


    End Sub

    ''' <summary>
    ''' Rebuilds the stored box from scratch on each call: every edge is reset to the marker,
    ''' widened to cover each qualifying object's absolute box, copied into cur, and shown. Passing
    ''' ClearMatchLines as False leaves the blue lines as they were.
    ''' </summary>
    Protected Friend Sub OutlineSelected(Optional ByVal SelectingAreaBaseLine As Boolean = False, Optional ByVal ClearMatchLines As Boolean = True)

      Dim selUIObject As DesignUIBase
      Dim selLeft, selTop As Int16

      'ORG variables hold the first box selected 
      'CUR variables hold the current position of the mask during an adjustment

      ' We put the current values to "Nothing" for comparison purposes later (below)
      orgLeftPoint = -32767
      orgRightPoint = -32767
      orgTopPoint = -32767
      orgBottomPoint = -32767

      ' This branch counts only entry 0 of SelectedObjects, whatever its type, so it expects at
      ' least one selected object.
      If SelectingAreaBaseLine Then

        'Just use the point info from the first item
        selUIObject = ParentCanvas.SelectedObjects(0)
        selLeft = 0
        selTop = 0
        GetActualTopLeft(selUIObject, selLeft, selTop)

        'check each item in the selection list, and enlarge the movemask if necessary
        If selLeft < orgLeftPoint Or orgLeftPoint = -32767 Then orgLeftPoint = selLeft
        ' The marker test makes the first object set every edge. For example, left 40, top 20,
        ' width 100 and height 30 give right 140 and bottom 50.
        If selLeft + selUIObject.Width > orgRightPoint Or orgRightPoint = -32767 Then orgRightPoint = CType(selLeft + selUIObject.Width, Short)
        If selTop < orgTopPoint Or orgTopPoint = -32767 Then orgTopPoint = selTop
        If selTop + selUIObject.Height > orgBottomPoint Or orgBottomPoint = -32767 Then orgBottomPoint = CType(selTop + selUIObject.Height, Short)
      Else
        ' Entries that are not DesignUIDisplayObject are skipped. If none qualify, every edge
        ' keeps the marker and the lines are placed at -32767.
        For Each selUIObject In ParentCanvas.SelectedObjects

          If TypeOf (selUIObject) Is DesignUIDisplayObject Then

            selLeft = 0
            selTop = 0
            GetActualTopLeft(selUIObject, selLeft, selTop)

            'check each item in the selection list, and enlarge the movemask if necessary
            If selLeft < orgLeftPoint Or orgLeftPoint = -32767 Then orgLeftPoint = selLeft
            ' Later objects only push edges outward. With a box spanning 40..140, an object at
            ' left 10 with width 50 moves the left edge to 10 and leaves the right edge at 140.
            If selLeft + selUIObject.Width > orgRightPoint Or orgRightPoint = -32767 Then orgRightPoint = CType(selLeft + selUIObject.Width, Short)
            If selTop < orgTopPoint Or orgTopPoint = -32767 Then orgTopPoint = selTop
            If selTop + selUIObject.Height > orgBottomPoint Or orgBottomPoint = -32767 Then orgBottomPoint = CType(selTop + selUIObject.Height, Short)
          End If
        Next
      End If

      ' Each guide line runs across the whole host canvas, so an edge is marked from one side of
      ' the surface to the other.
      LeftLine.Y2 = ParentCanvas.Height
      RightLine.Y2 = ParentCanvas.Height
      TopLine.X2 = ParentCanvas.Width
      BottomLine.X2 = ParentCanvas.Width

      ' A box one unit tall or wide is treated as zero; top 40 and bottom 41 become 40 and 40, so
      ' the two lines coincide.
      If Math.Abs(orgTopPoint - orgBottomPoint) = 1 Then
        orgBottomPoint = orgTopPoint
      End If

      If Math.Abs(orgLeftPoint - orgRightPoint) = 1 Then
        orgRightPoint = orgLeftPoint
      End If

      'Move the lines into place
      System.Windows.Controls.Canvas.SetLeft(LeftLine, orgLeftPoint)
      System.Windows.Controls.Canvas.SetLeft(RightLine, orgRightPoint)
      System.Windows.Controls.Canvas.SetTop(TopLine, orgTopPoint)
      System.Windows.Controls.Canvas.SetTop(BottomLine, orgBottomPoint)

      ' cur starts equal to org, so later offsets and the match scan begin from the unmoved box.
      curLeftPoint = orgLeftPoint
      curRightPoint = orgRightPoint
      curTopPoint = orgTopPoint
      curBottomPoint = orgBottomPoint

      If ClearMatchLines Then
        LeftMatchLine.Visibility = Windows.Visibility.Hidden
        RightMatchLine.Visibility = Windows.Visibility.Hidden
        TopMatchLine.Visibility = Windows.Visibility.Hidden
        BottomMatchLine.Visibility = Windows.Visibility.Hidden
      End If

      Me.Visibility = Windows.Visibility.Visible

    End Sub

    ''' <summary>
    ''' Moves the whole box by offsets measured from org rather than from the previous call: with
    ''' org left 100, offsets 5 and then 8 leave the left line at 108. Does nothing until
    ''' OutlineSelected has found a box.
    ''' </summary>
    Protected Friend Sub AdjustMask(ByVal HorizontalOffset As Int16, ByVal VerticalOffset As Int16)
      If orgLeftPoint > -32767 Then
        curLeftPoint = CType(orgLeftPoint + HorizontalOffset, Int16)
        curRightPoint = CType(orgRightPoint + HorizontalOffset, Int16)
        curTopPoint = CType(orgTopPoint + VerticalOffset, Int16)
        curBottomPoint = CType(orgBottomPoint + VerticalOffset, Int16)

        System.Windows.Controls.Canvas.SetLeft(LeftLine, curLeftPoint)
        System.Windows.Controls.Canvas.SetLeft(RightLine, curRightPoint)
        System.Windows.Controls.Canvas.SetTop(TopLine, curTopPoint)
        System.Windows.Controls.Canvas.SetTop(BottomLine, curBottomPoint)

        FindMatchingFields()
      End If

    End Sub

    ''' <summary>
    ''' Moves only the left edge, relative to org, so the box can grow or shrink while the other cur
    ''' edges stay put. There is no marker check here, so OutlineSelected must already have run. The
    ''' right, top and bottom versions follow the same pattern.
    ''' </summary>
    Protected Friend Sub AdjustLeftMask(ByVal Offset As Int16)
      curLeftPoint = CType(orgLeftPoint + Offset, Int16)
      System.Windows.Controls.Canvas.SetLeft(LeftLine, curLeftPoint)
      FindMatchingFields()
    End Sub

    Protected Friend Sub AdjustRightMask(ByVal Offset As Int16)
      curRightPoint = CType(orgRightPoint + Offset, Int16)
      System.Windows.Controls.Canvas.SetLeft(RightLine, curRightPoint)
      FindMatchingFields()
    End Sub

    Protected Friend Sub AdjustTopMask(ByVal Offset As Int16)
      curTopPoint = CType(orgTopPoint + Offset, Int16)
      System.Windows.Controls.Canvas.SetTop(TopLine, curTopPoint)
      FindMatchingFields()
    End Sub

    Protected Friend Sub AdjustBottomMask(ByVal Offset As Int16)
      curBottomPoint = CType(orgBottomPoint + Offset, Int16)
      System.Windows.Controls.Canvas.SetTop(BottomLine, curBottomPoint)
      FindMatchingFields()
    End Sub

    ''' <summary>
    ''' Bottom move with a floor. For example, org bottom 120, Offset -30 and MinBottom 100 give 90,
    ''' so the move is ignored and the line, cur bottom and match lines stay unchanged. The sum is
    ''' taken as Integer before the comparison.
    ''' </summary>
    Protected Friend Sub AdjustBottomMask(ByVal Offset As Int16, ByVal MinBottom As Int16)
      If CInt(orgBottomPoint + Offset) >= MinBottom Then
        curBottomPoint = CType(orgBottomPoint + Offset, Int16)
        System.Windows.Controls.Canvas.SetTop(BottomLine, curBottomPoint)
        FindMatchingFields()
      End If
    End Sub

    ''' <summary>
    ''' Hides the mask and all its lines but keeps the stored edges; within this class only
    ''' OutlineSelected makes it visible again.
    ''' </summary>
    Protected Friend Sub OutlineUnSelected()
      Me.Visibility = Windows.Visibility.Hidden
    End Sub

    ''' <summary>
    ''' Converts an element's position into design-canvas coordinates. It walks up the parent chain
    ''' adding each level's Canvas.Left and Canvas.Top, and stops at the first DesignUICanvas or
    ''' when no parent remains. Both outputs are reset first, so each call returns a fresh sum.
    ''' </summary>
    Private Sub GetActualTopLeft(ByVal SelectedObject As System.Windows.DependencyObject, ByRef LeftPoint As Int16, ByRef TopPoint As Int16)

      LeftPoint = 0
      TopPoint = 0

      Do While SelectedObject IsNot Nothing

        'So long as an object has a parent, simply move up the tree
        If TypeOf SelectedObject Is DesignUICanvas Then
          Exit Do
        End If

        Dim pointLeft As Double = System.Windows.Controls.Canvas.GetLeft(CType(SelectedObject, System.Windows.UIElement))
        Dim pointTop As Double = System.Windows.Controls.Canvas.GetTop(CType(SelectedObject, System.Windows.UIElement))

        'Find the "left" location.  This is a little bit more complicated
        'because of the "QuickPoint" objects.  For the NON quick point objects,
        'the left is simply the stored left.  For the "QuickPoint", we calculate the left
        'based on the horizontalOffset            

        If TypeOf SelectedObject Is DesignUIDisplayObject Then
          Dim navalues As DesignUIDisplayObject = CType(SelectedObject, DesignUIDisplayObject)
          ' A right-aligned display object is placed by Canvas.Right, so its left is derived from
          ' ParentCanvas's width at every level of the walk. For example, width 800, Right 50 and
          ' object width 100 give a left of 650.
          If CType(SelectedObject, DesignUIDisplayObject).HorizontalAlignment = System.Windows.HorizontalAlignment.Right Then
            pointLeft = ParentCanvas.Width - System.Windows.Controls.Canvas.GetRight(CType(navalues, System.Windows.UIElement)) - navalues.Width
          End If
        End If

        ' Unset Canvas.Left, Top or Right come back as NaN; a NaN left or top counts as 0.
        If Double.IsNaN(pointLeft) Then pointLeft = 0
        If Double.IsNaN(pointTop) Then pointTop = 0

        ' Each level's offset is added and converted back to Int16, so fractional positions are
        ' rounded at every step.
        LeftPoint = CType(LeftPoint + pointLeft, Int16)
        TopPoint = CType(TopPoint + pointTop, Int16)

        'Now, get the parent of the object                
        If TypeOf SelectedObject Is System.Windows.Media.Visual OrElse TypeOf SelectedObject Is System.Windows.Media.Media3D.Visual3D Then
          SelectedObject = System.Windows.Media.VisualTreeHelper.GetParent(SelectedObject)
        Else
          SelectedObject = System.Windows.LogicalTreeHelper.GetParent(SelectedObject)
        End If
      Loop

    End Sub

    ''' <summary>
    ''' For each edge of the cur box, stretches a blue line along it to cover the box plus the
    ''' farthest unselected display objects that share that edge. Each extent starts at the box's
    ''' own edge, so a line appears only when some object pushes it beyond the box.
    ''' </summary>
    Private Sub FindMatchingFields()
      Dim testObjectLeft, testObjectTop, testObjectRight, testObjectBottom As Int16
      Dim closestTopFromAbove, closestBottomFromBelow, closestTopFromBelow, closestBottomFromAbove As Int32

      Dim closestLeftFromLeft, closestRightFromRight, closestLeftFromRight, closestRightFromLeft As Int32

      Dim obj As System.Windows.UIElement

      testObjectLeft = 0
      testObjectTop = 0
      testObjectRight = 0
      testObjectBottom = 0

      closestTopFromAbove = curTopPoint
      closestBottomFromBelow = curBottomPoint

      closestTopFromBelow = curTopPoint
      closestBottomFromAbove = curBottomPoint

      closestLeftFromLeft = curLeftPoint
      closestRightFromRight = curRightPoint

      closestLeftFromRight = curLeftPoint
      closestRightFromLeft = curRightPoint

      ' The match lines sit exactly on the cur edges; the scan only decides their lengths.
      LeftMatchLine.X1 = CType(curLeftPoint, Short)
      LeftMatchLine.X2 = CType(curLeftPoint, Short)
      RightMatchLine.X1 = CType(curRightPoint, Short)
      RightMatchLine.X2 = CType(curRightPoint, Short)

      TopMatchLine.Y1 = CType(curTopPoint, Short)
      TopMatchLine.Y2 = CType(curTopPoint, Short)

      BottomMatchLine.Y1 = CType(curBottomPoint, Short)
      BottomMatchLine.Y2 = CType(curBottomPoint, Short)

      Dim counter As Int32 = 0
      ' Only direct children of the host canvas are scanned; objects nested deeper are never
      ' compared.
      For Each obj In ParentCanvas.Children

        counter += 1

        If TypeOf (obj) Is DesignUIDisplayObject Then

          'Checking the LEFT line
          'Need to know if the top or bottom of the object ctl is BEYOND (up or down) from the 
          'mask top and bottom

          'If the object is in the selected object list, then don't report it
          If Not ParentCanvas.SelectedObjects.Contains(CType(obj, DesignUIBase)) Then

            GetActualTopLeft(obj, testObjectLeft, testObjectTop)

            With CType(obj, DesignUIDisplayObject)
              testObjectRight = CType(testObjectLeft + .Width, Short)
              testObjectBottom = CType(testObjectTop + .Height, Short)
            End With

            'Is the left of the ctl the same as the left of the mask?
            If testObjectLeft = curLeftPoint Then

              'Now see if the mask is larger (above or below) then ctl
              If testObjectTop < curTopPoint Then
                'object's top is above the mask's top
                If testObjectTop < closestTopFromAbove Then
                  ' Left-edge match: among aligned objects, keeps the smallest top of those
                  ' starting above the box and the largest bottom of those starting below it. For
                  ' example, with a box at left 100, top 50, bottom 80, an object at left 100, top
                  ' 10 gives a line from 10 to 80. An object whose top equals the box top changes
                  ' neither extent.
                  closestTopFromAbove = testObjectTop
                End If
              ElseIf testObjectTop > curTopPoint Then
                'object's top is below the mask's top

                If testObjectBottom > closestBottomFromBelow Then
                  closestBottomFromBelow = testObjectBottom
                End If
              End If
            End If

            'Is the Right of the ctl the same as the Right of the mask?
            If testObjectRight = curRightPoint Then

              'Now see if the mask is larger (above or below) then ctl
              If testObjectTop < curTopPoint Then
                'object's top is above the mask's top
                If testObjectTop < closestTopFromBelow Then
                  ' Right-edge matches use the same rule with their own pair of extents.
                  closestTopFromBelow = testObjectTop
                End If
              ElseIf testObjectTop > curTopPoint Then
                'object's top is below the mask's top

                If testObjectBottom > closestBottomFromAbove Then
                  closestBottomFromAbove = testObjectBottom
                End If
              End If
            End If

            'Checking TOP and BOTTOM now (LEFT and Right)

            If testObjectTop = curTopPoint Then

              'Now see if the mask is larger (left or right) then ctl
              If testObjectLeft < curLeftPoint AndAlso testObjectLeft < closestLeftFromLeft Then
                'object's left is previous to the mask's left
                closestLeftFromLeft = testObjectLeft
              ElseIf testObjectRight > curRightPoint AndAlso testObjectRight > closestRightFromRight Then
                'object's right is past the mask's right
                closestRightFromRight = testObjectRight
              End If

            End If

            ' Top and bottom matches work sideways: objects sharing that edge extend the line left
            ' to the smallest left or right to the largest right. Because of the ElseIf, an object
            ' wider than the box on both sides extends only the left end.
            If testObjectBottom = curBottomPoint Then

              'Now see if the mask is larger (left or right) then ctl
              If testObjectLeft < curLeftPoint AndAlso testObjectLeft < closestLeftFromRight Then
                'object's left is previous to the mask's left
                closestLeftFromRight = testObjectLeft
              ElseIf testObjectRight > curRightPoint AndAlso testObjectRight > closestRightFromLeft Then
                'object's right is past the mask's right
                closestRightFromLeft = testObjectRight
              End If

            End If

          End If

        End If
      Next

      ' A line is shown when either end was pushed past the box and hidden otherwise, so matches
      ' from an earlier position disappear.
      If closestTopFromAbove < curTopPoint Or closestBottomFromBelow > curBottomPoint Then
        LeftMatchLine.Y1 = CType(closestTopFromAbove, Short)
        LeftMatchLine.Y2 = CType(closestBottomFromBelow, Short)
        LeftMatchLine.Visibility = Windows.Visibility.Visible
      Else
        LeftMatchLine.Visibility = Windows.Visibility.Hidden
      End If

      If closestTopFromBelow < curTopPoint Or closestBottomFromAbove > curBottomPoint Then
        RightMatchLine.Y1 = CType(closestTopFromBelow, Short)
        RightMatchLine.Y2 = CType(closestBottomFromAbove, Short)
        RightMatchLine.Visibility = Windows.Visibility.Visible
      Else
        RightMatchLine.Visibility = Windows.Visibility.Hidden
      End If

      If closestLeftFromLeft < curLeftPoint Or closestRightFromRight > curRightPoint Then
        TopMatchLine.X1 = CType(closestLeftFromLeft, Short)
        TopMatchLine.X2 = CType(closestRightFromRight, Short)
        TopMatchLine.Visibility = Windows.Visibility.Visible
      Else
        TopMatchLine.Visibility = Windows.Visibility.Hidden
      End If

      If closestLeftFromRight < curLeftPoint Or closestRightFromLeft > curRightPoint Then
        BottomMatchLine.X1 = CType(closestLeftFromRight, Short)
        BottomMatchLine.X2 = CType(closestRightFromLeft, Short)
        BottomMatchLine.Visibility = Windows.Visibility.Visible
      Else
        BottomMatchLine.Visibility = Windows.Visibility.Hidden
      End If

    End Sub

  End Class

  ''' <summary>
  ''' A report page on the design surface: a non-selectable DesignUIBase holding a page rectangle
  ''' and a rectangle inset by the report margins, both sized from this element.
  ''' </summary>
  Public Class DesignUIReport
    Inherits DesignUIBase

    Private m_Report As InsightReportBase
    Private m_MarginBorder As System.Windows.Shapes.Rectangle
    Private m_PageBorder As System.Windows.Shapes.Rectangle

    Protected Friend ReadOnly Property Report() As InsightReportBase
      Get
        Return m_Report
      End Get
    End Property

    Public Sub New(ByVal OwnerCanvas As System.Windows.Controls.Canvas, ByVal ParentCanvas As System.Windows.Controls.Canvas, _
                   ByVal Report As InsightReportBase)
      MyBase.New(ParentCanvas, OwnerCanvas)
      Me.IsSelectable = False
      m_Report = Report
      ' DefineObject must create the rectangles before SetObjectAttributes styles them; otherwise
      ' m_MarginBorder would still be Nothing when its Stroke is set.
      DefineObject()
      SetObjectAttributes()
    End Sub

    Protected Friend Sub DefineObject()

      m_MarginBorder = New System.Windows.Shapes.Rectangle
      Children.Add(CType(m_MarginBorder, System.Windows.UIElement))
      ' The margin rectangle's offset is set only here; a resize recomputes the sizes but not this
      ' offset.
      System.Windows.Controls.Canvas.SetLeft(m_MarginBorder, CType(Me.Report.LeftMargin, Double))
      System.Windows.Controls.Canvas.SetTop(m_MarginBorder, CType(Me.Report.TopMargin, Double))

      m_PageBorder = New System.Windows.Shapes.Rectangle
      Children.Add(CType(m_PageBorder, System.Windows.UIElement))
      System.Windows.Controls.Canvas.SetLeft(m_PageBorder, 0)
      System.Windows.Controls.Canvas.SetTop(m_PageBorder, 0)

      ResizeBorder()

    End Sub

    Protected Friend Sub SetObjectAttributes()

      Me.Background = Me.Report.Background
      m_MarginBorder.Stroke = Me.Report.PageBorderStroke

      ' Stroke thickness follows the border type. None keeps a faint outline at 0.2 opacity rather
      ' than removing it, so the margin area still shows.
      Select Case Me.Report.PageBorder
        Case ReportTypes.PageBorderTypeEnum.Fine
          m_MarginBorder.StrokeThickness = 0.5
          m_MarginBorder.Opacity = 1
        Case ReportTypes.PageBorderTypeEnum.Thin
          m_MarginBorder.StrokeThickness = 1
          m_MarginBorder.Opacity = 1
        Case ReportTypes.PageBorderTypeEnum.Medium
          m_MarginBorder.StrokeThickness = 3
          m_MarginBorder.Opacity = 1
        Case ReportTypes.PageBorderTypeEnum.Thick
          m_MarginBorder.StrokeThickness = 6
          m_MarginBorder.Opacity = 1
        Case ReportTypes.PageBorderTypeEnum.None
          m_MarginBorder.StrokeThickness = 1
          m_MarginBorder.Opacity = 0.2
      End Select

    End Sub

    Private Sub ResizeBorder()

      ' The margin area is the element size minus both margins: width 816 with 96 on each side
      ' gives 624.
      m_MarginBorder.Width = CType(Me.Width - Me.Report.LeftMargin - Me.Report.RightMargin, Double)
      m_MarginBorder.Height = CType(Me.Height - Me.Report.TopMargin - Me.Report.BottomMargin, Double)

      m_PageBorder.Width = CType(Me.Width, Double)
      m_PageBorder.Height = CType(Me.Height, Double)

    End Sub

    Private Sub ReportUIReport_SizeChanged(ByVal sender As Object, ByVal e As System.Windows.SizeChangedEventArgs) Handles Me.SizeChanged
      ResizeBorder()
    End Sub
  End Class

End Namespace
