' Draws eight small square resize handles in a canvas that sits over a design element. The canvas
' is 2 units wider and taller than the element and placed at (-1,-1), so it overlaps the element
' by one unit on each side. A line shape gets only two end handles, top-left and bottom-right.
' Other elements get the corner handles plus edge-middle handles that appear only when the element
' is large enough. The parent's SizeChanged event re-runs the layout. Hovering a handle sets this
' canvas's cursor to the matching resize arrow, and leaving a handle or the canvas restores the
' arrow cursor.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Shapes
Imports System.Windows.Input
Imports Tortenix.Insight.ReportDesignControls
Imports Tortenix.Insight.ReportTypes

Public Class DesignUISelectedObjects
    Inherits Canvas

    ''' <summary>
    ''' Declared WithEvents so the Handles clause on ParentReportUI_SizeChanged can subscribe to the
    ''' parent's SizeChanged; isLine and the cursor handlers read this field every time they run.
    ''' </summary>
    Private WithEvents m_ParentDesignUI As DesignUIBase
    Private Property ParentDesignUI() As DesignUIBase
        Get
            Return m_ParentDesignUI
        End Get
        Set(ByVal value As DesignUIBase)
            m_ParentDesignUI = value
        End Set
    End Property
    ''' <summary>
    ''' Each handle is a Rectangle child of this canvas, positioned with Canvas offsets relative to
    ''' the canvas edges.
    ''' </summary>
    Private TopLeft As System.Windows.Shapes.Rectangle
    Private TopRight As System.Windows.Shapes.Rectangle
    Private TopMiddle As System.Windows.Shapes.Rectangle
    Private BottomLeft As System.Windows.Shapes.Rectangle
    Private BottomRight As System.Windows.Shapes.Rectangle
    Private BottomMiddle As System.Windows.Shapes.Rectangle
    Private LeftMiddle As System.Windows.Shapes.Rectangle
    Private RightMiddle As System.Windows.Shapes.Rectangle
    ''' <summary>
    ''' m_ParentDesignUI must be set before the handles are created, because CreateSelectRect and
    ''' isLine read it; the handles must exist before ResizeSelect, which dereferences them.
    ''' </summary>
    Public Sub New(ByVal ParentDesignUI As DesignUIBase)
        m_ParentDesignUI = ParentDesignUI
        TopLeft = CreateSelectRect("TopLeft")
        TopRight = CreateSelectRect("TopRight")
        TopMiddle = CreateSelectRect("TopMiddle")
        BottomLeft = CreateSelectRect("BottomLeft")
        BottomRight = CreateSelectRect("BottomRight")
        BottomMiddle = CreateSelectRect("BottomMiddle")
        LeftMiddle = CreateSelectRect("LeftMiddle")
        RightMiddle = CreateSelectRect("RightMiddle")

        Children.Add(TopLeft)
        Children.Add(TopRight)
        Children.Add(TopMiddle)
        Children.Add(BottomLeft)
        Children.Add(BottomRight)
        Children.Add(BottomMiddle)
        Children.Add(LeftMiddle)
        Children.Add(RightMiddle)

        ' For a line, the top-left handle sits one unit further in than for other shapes.
        If isLine() Then
            Canvas.SetTop(TopLeft, -1)
            Canvas.SetLeft(TopLeft, -1)
        Else
            Canvas.SetTop(TopLeft, -2)
            Canvas.SetLeft(TopLeft, -2)
        End If
        Canvas.SetTop(TopRight, -2)
        Canvas.SetRight(TopRight, -2)
        Canvas.SetBottom(BottomLeft, -2)
        Canvas.SetLeft(BottomLeft, -2)
        If isLine() Then
            ' The line's end handle sits flush with the canvas's bottom-right corner instead of 2
            ' units outside it.
            Canvas.SetBottom(BottomRight, 0)
            Canvas.SetRight(BottomRight, 0)
        Else
            Canvas.SetBottom(BottomRight, -2)
            Canvas.SetRight(BottomRight, -2)
        End If

        ' The middle handles get only their outer edge here; ResizeSelect sets their position
        ' along the edge.
        Canvas.SetTop(TopMiddle, -2)
        Canvas.SetBottom(BottomMiddle, -2)
        Canvas.SetLeft(LeftMiddle, -2)
        Canvas.SetRight(RightMiddle, -2)

        ResizeSelect()

        ' Attaches to the parent's children; the (-1,-1) offset together with the +2 size centres
        ' the canvas on the element, and it starts hidden.
        ParentDesignUI.Children.Add(Me)
        Canvas.SetLeft(Me, -1)
        Canvas.SetTop(Me, -1)
        Me.Visibility = Visibility.Hidden

        AddHandler TopLeft.MouseEnter, AddressOf AnchorPointMouseEnterNWSE
        AddHandler TopRight.MouseEnter, AddressOf AnchorPointMouseEnterNESW
        AddHandler TopMiddle.MouseEnter, AddressOf AnchorPointMouseEnterNS
        AddHandler BottomLeft.MouseEnter, AddressOf AnchorPointMouseEnterNESW
        AddHandler BottomRight.MouseEnter, AddressOf AnchorPointMouseEnterNWSE
        AddHandler BottomMiddle.MouseEnter, AddressOf AnchorPointMouseEnterNS
        AddHandler LeftMiddle.MouseEnter, AddressOf AnchorPointMouseEnterWE
        AddHandler RightMiddle.MouseEnter, AddressOf AnchorPointMouseEnterWE

        ' MouseMove reuses the enter handlers so the cursor is set again while the pointer moves
        ' over a handle.
        AddHandler TopLeft.MouseMove, AddressOf AnchorPointMouseEnterNWSE
        AddHandler TopRight.MouseMove, AddressOf AnchorPointMouseEnterNESW
        AddHandler TopMiddle.MouseMove, AddressOf AnchorPointMouseEnterNS
        AddHandler BottomLeft.MouseMove, AddressOf AnchorPointMouseEnterNESW
        AddHandler BottomRight.MouseMove, AddressOf AnchorPointMouseEnterNWSE
        AddHandler BottomMiddle.MouseMove, AddressOf AnchorPointMouseEnterNS
        AddHandler LeftMiddle.MouseMove, AddressOf AnchorPointMouseEnterWE
        AddHandler RightMiddle.MouseMove, AddressOf AnchorPointMouseEnterWE

        AddHandler TopLeft.MouseLeave, AddressOf AnchorPointMouseLeaveClear
        AddHandler TopRight.MouseLeave, AddressOf AnchorPointMouseLeaveClear
        AddHandler TopMiddle.MouseLeave, AddressOf AnchorPointMouseLeaveClear
        AddHandler BottomLeft.MouseLeave, AddressOf AnchorPointMouseLeaveClear
        AddHandler BottomRight.MouseLeave, AddressOf AnchorPointMouseLeaveClear
        AddHandler BottomMiddle.MouseLeave, AddressOf AnchorPointMouseLeaveClear
        AddHandler LeftMiddle.MouseLeave, AddressOf AnchorPointMouseLeaveClear
        AddHandler RightMiddle.MouseLeave, AddressOf AnchorPointMouseLeaveClear
        ' Also resets the cursor when the pointer leaves the whole canvas, not only an individual
        ' handle.
        AddHandler Me.MouseLeave, AddressOf AnchorPointMouseLeaveClear
    End Sub

    ''' <summary>
    ''' Example: a parent 100 wide and 30 high gives a 102 by 32 canvas. That places TopMiddle and
    ''' BottomMiddle at left 51, and LeftMiddle and RightMiddle at top 15.
    ''' </summary>
    Public Sub ResizeSelect()
        Width = m_ParentDesignUI.Width + 2
        Height = m_ParentDesignUI.Height + 2
        If isLine() Then
            ShowLineResizePoints()
        Else
            ShowAllResizePoints()
        End If
    End Sub

    Private Sub ShowAllResizePoints()
        ' Top and bottom middle handles are shown only when the canvas is wider than 20 units, so
        ' they don't crowd the corner handles on narrow elements; `\` is integer division, so the
        ' left offset is a whole number.
        If Width > 20 Then
            TopMiddle.Visibility = Visibility.Visible
            BottomMiddle.Visibility = Visibility.Visible
            If Not TopMiddle Is Nothing Then
                Canvas.SetLeft(TopMiddle, Width \ 2)
            End If
            If Not BottomMiddle Is Nothing Then
                Canvas.SetLeft(BottomMiddle, Width \ 2)
            End If
        Else
            TopMiddle.Visibility = Visibility.Hidden
            BottomMiddle.Visibility = Visibility.Hidden
        End If

        ' The side middle handles need a canvas taller than 10 units; the -1 moves the 4-unit
        ' handle up from the exact midpoint.
        If Height > 10 Then
            LeftMiddle.Visibility = Visibility.Visible
            RightMiddle.Visibility = Visibility.Visible
            If Not LeftMiddle Is Nothing Then
                Canvas.SetTop(LeftMiddle, (CLng(Height) \ 2) - 1)
            End If
            If Not RightMiddle Is Nothing Then
                Canvas.SetTop(RightMiddle, (CLng(Height) \ 2) - 1)
            End If
        Else
            LeftMiddle.Visibility = Visibility.Hidden
            RightMiddle.Visibility = Visibility.Hidden
        End If
    End Sub

    ''' <summary>
    ''' Shows the two end handles and hides the other six; the corner handles are otherwise never
    ''' hidden by this class.
    ''' </summary>
    Private Sub ShowLineResizePoints()
        TopLeft.Visibility = Visibility.Visible
        BottomRight.Visibility = Visibility.Visible
        TopMiddle.Visibility = Visibility.Hidden
        TopRight.Visibility = Visibility.Hidden
        LeftMiddle.Visibility = Visibility.Hidden
        RightMiddle.Visibility = Visibility.Hidden
        BottomLeft.Visibility = Visibility.Hidden
        BottomMiddle.Visibility = Visibility.Hidden
    End Sub

    Private Sub ParentReportUI_SizeChanged(ByVal sender As Object, ByVal e As System.Windows.SizeChangedEventArgs) Handles m_ParentDesignUI.SizeChanged
        ResizeSelect()
    End Sub

    ''' <summary>
    ''' Builds a 4 by 4 black handle at 0.3 opacity; both branches produce the same values. The name
    ''' lets code tell which handle raised an event.
    ''' </summary>
    Private Function CreateSelectRect(ByVal RectName As String) As System.Windows.Shapes.Rectangle
        Dim aret As New System.Windows.Shapes.Rectangle
        If isLine() Then
            aret.Width = 4
            aret.Height = 4
            aret.Opacity = 0.3
        Else
            aret.Width = 4
            aret.Height = 4
            aret.Opacity = 0.3
        End If
        aret.Fill = Media.Brushes.Black
        aret.Stroke = Media.Brushes.Black

        aret.Name = RectName
        Return aret
    End Function

    ''' <summary>
    ''' Sets a cursor only when the parent is a display object. Rectangle shapes and non-shape
    ''' objects get the diagonal resize arrow, line shapes get the pen, and other shape types leave
    ''' the cursor unchanged.
    ''' </summary>
    Private Sub AnchorPointMouseEnterNWSE(sender As Object, e As MouseEventArgs)
        If TypeOf (ParentDesignUI) Is DesignUIDisplayObject Then
            Select Case CType(ParentDesignUI, DesignUIDisplayObject).DisplayObject.DisplayObjectType
                Case DisplayObjectTypeEnum.Shape
                    Select Case CType(CType(ParentDesignUI, DesignUIDisplayObject).DisplayObject, BasicShape).ShapeType
                        Case ShapeTypeEnum.Rectangle
                            Cursor = Input.Cursors.SizeNWSE
                        Case ShapeTypeEnum.Line
                            Cursor = Input.Cursors.Pen
                        Case Else

                    End Select
                Case Else
                    Cursor = Input.Cursors.SizeNWSE

            End Select
        End If

    End Sub

    Private Sub AnchorPointMouseEnterNESW(sender As Object, e As MouseEventArgs)
        Cursor = Input.Cursors.SizeNESW
    End Sub

    Private Sub AnchorPointMouseEnterWE(sender As Object, e As MouseEventArgs)
        Cursor = Input.Cursors.SizeWE
    End Sub
    Private Sub AnchorPointMouseEnterNS(sender As Object, e As MouseEventArgs)
        Cursor = Input.Cursors.SizeNS
    End Sub
    Private Sub AnchorPointMouseLeaveClear(sender As Object, e As MouseEventArgs)
        Cursor = Input.Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Returns True only for a DesignUIDisplayObject whose object is a BasicShape with ShapeType
    ''' Line. Shape types other than Rectangle or Line, and Exit Function, both return the Boolean
    ''' default of False.
    ''' </summary>
    Private Function isLine() As Boolean
        If TypeOf (ParentDesignUI) Is DesignUIDisplayObject AndAlso _
            TypeOf (CType(ParentDesignUI, DesignUIDisplayObject).DisplayObject) Is BasicShape Then
            Select Case CType(ParentDesignUI, DesignUIDisplayObject).DisplayObject.DisplayObjectType
                Case DisplayObjectTypeEnum.Shape
                    Select Case CType(CType(ParentDesignUI, DesignUIDisplayObject).DisplayObject, BasicShape).ShapeType
                        Case ShapeTypeEnum.Rectangle
                            Return False

                        Case ShapeTypeEnum.Line
                            Return True

                    End Select
                Case Else
                    Exit Function
            End Select
        Else
            Return False
        End If

    End Function


End Class
