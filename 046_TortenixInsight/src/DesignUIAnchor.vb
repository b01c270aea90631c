' Draws four small L-shaped corner marks over a design display object and keeps them pinned to its
' corners. The constructor builds each 8x8 corner canvas with one horizontal and one vertical
' line, adds itself to the parent at (0,0), and sizes itself through ResizeAnchor. The parent's
' SizeChanged event calls ResizeAnchor again on every resize. Setting TemplateLocked recolours the
' lines of all four corners through SetAnchorType.
Imports System.Windows
Imports System.Windows.Controls

Public Class DesignUIAnchor
    Inherits System.Windows.Controls.Canvas

    ''' <summary>
    ''' Held WithEvents so that the parent's SizeChanged event reaches ParentCanvas_SizeChanged.
    ''' </summary>
    Private WithEvents m_ParentCanvas As ReportDesignControls.DesignUIDisplayObject
    Protected Friend Property TemplateLocked() As Boolean
        Get
            Return m_TemplateLocked
        End Get
        Set(ByVal value As Boolean)
            m_TemplateLocked = value
            ' The corner canvases are created in the constructor, so they already hold their lines
            ' whenever this setter runs.
            SetAnchorType(TopLeft)
            SetAnchorType(TopRight)
            SetAnchorType(BottomLeft)
            SetAnchorType(BottomRight)
        End Set
    End Property

    Private TopLeft As Canvas
    Private TopRight As Canvas
    Private BottomLeft As Canvas
    Private BottomRight As Canvas
    Private m_TemplateLocked As Boolean


    Public Sub New(ByVal ParentCanvas As ReportDesignControls.DesignUIDisplayObject)
        Me.m_ParentCanvas = ParentCanvas

        TopLeft = CreateCornerCanvas()
        TopRight = CreateCornerCanvas()
        BottomLeft = CreateCornerCanvas()
        BottomRight = CreateCornerCanvas()

        ' The offsets choose which edges of the 8x8 corner form the L: 1 for the top or left edge,
        ' 6 for the bottom or right edge, so TopLeft gets a top and a left stroke and BottomRight
        ' a bottom and a right stroke.
        DrawHLine(TopLeft, 1)
        DrawVLine(TopLeft, 1)

        DrawHLine(TopRight, 1)
        DrawVLine(TopRight, 6)

        DrawHLine(BottomLeft, 6)
        DrawVLine(BottomLeft, 1)

        DrawHLine(BottomRight, 6)
        DrawVLine(BottomRight, 6)

        Me.Children.Add(TopLeft)
        Me.Children.Add(TopRight)
        Me.Children.Add(BottomLeft)
        Me.Children.Add(BottomRight)

        ResizeAnchor()

        ParentCanvas.Children.Add(Me)
        Canvas.SetLeft(Me, 0)
        Canvas.SetTop(Me, 0)
    End Sub

    Public Sub ResizeAnchor()
        Me.Width = m_ParentCanvas.Width
        Me.Height = m_ParentCanvas.Height

        ' Top and left corners sit at -1 so that their lines at offset 1 fall on 0; right and
        ' bottom corners sit at size minus 6 so that their lines at offset 6 fall on the far edge.
        ' For a parent 100 wide, TopRight is placed at 94 and its vertical line lands at 100.
        Canvas.SetTop(TopLeft, -1)
        Canvas.SetTop(TopRight, -1)

        Canvas.SetTop(BottomLeft, m_ParentCanvas.Height - 6)
        Canvas.SetTop(BottomRight, m_ParentCanvas.Height - 6)

        Canvas.SetLeft(TopLeft, -1)
        Canvas.SetLeft(TopRight, m_ParentCanvas.Width - 6)

        Canvas.SetLeft(BottomLeft, -1)
        Canvas.SetLeft(BottomRight, m_ParentCanvas.Width - 6)
    End Sub

    Private Sub ParentCanvas_SizeChanged(ByVal sender As System.Object, ByVal e As System.Windows.SizeChangedEventArgs) Handles m_ParentCanvas.SizeChanged
        ResizeAnchor()
    End Sub

    Private Sub SetAnchorType(ByVal Corner As Canvas)
        Dim Line As System.Windows.Shapes.Line

        For Each Line In Corner.Children
            ' Locked corners are drawn red at twice the thickness (0.5); unlocked corners go back
            ' to the dark blue 0.25 stroke that DrawHLine and DrawVLine start with.
            If Me.TemplateLocked Then
                Line.Stroke = Media.Brushes.Red
                Line.StrokeThickness = 0.5
            Else
                Line.Stroke = Media.Brushes.DarkBlue
                Line.StrokeThickness = 0.25
            End If
        Next
    End Sub

    Private Sub DrawHLine(ByVal Corner As Canvas, ByVal Y As Integer)
        Dim HLine As New System.Windows.Shapes.Line

        HLine.Stroke = Media.Brushes.DarkBlue

        HLine.X1 = 1
        HLine.X2 = 6
        HLine.Y1 = Y
        HLine.Y2 = Y
        HLine.Opacity = 1
        HLine.HorizontalAlignment = HorizontalAlignment.Left
        HLine.VerticalAlignment = VerticalAlignment.Center
        HLine.StrokeThickness = 0.25
        Canvas.SetTop(HLine, 0)
        Canvas.SetLeft(HLine, 0)

        Corner.Children.Add(HLine)

    End Sub

    Private Sub DrawVLine(ByVal Corner As Canvas, ByVal X As Integer)
        Dim VLine As New System.Windows.Shapes.Line


        VLine.Stroke = Media.Brushes.DarkBlue

        VLine.X1 = X
        VLine.X2 = X
        VLine.Y1 = 1
        VLine.Y2 = 6
        VLine.Opacity = 1
        VLine.HorizontalAlignment = HorizontalAlignment.Left
        VLine.VerticalAlignment = VerticalAlignment.Center
        VLine.StrokeThickness = 0.25
        Canvas.SetTop(VLine, 0)
        Canvas.SetLeft(VLine, 0)

        Corner.Children.Add(VLine)
    End Sub

    Private Function CreateCornerCanvas() As Canvas
        Dim Corner As New Canvas


        Corner.Width = 8
        Corner.Height = 8
        Return Corner
    End Function
End Class
