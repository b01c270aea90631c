' Overlays a translucent horizontal line along the bottom of a report design element: dark red
' when the parent is a DesignUIArea and green otherwise. The overlay joins the parent's children
' at (0,0) and follows the parent's size through the SizeChanged handler. While the mouse is over
' the line, it shows a north-south resize cursor.
Imports System.Windows
Imports System.Windows.Controls

Public Class DesignUIBaseLine
    Inherits System.Windows.Controls.Canvas

    Private WithEvents m_ParentReportUI As ReportDesignControls.DesignUIBase
    Private WithEvents m_BaseLine As System.Windows.Shapes.Line
    Private Property ParentReportUI As ReportDesignControls.DesignUIBase
        Get
            Return m_ParentReportUI
        End Get
        Set(ByVal value As ReportDesignControls.DesignUIBase)
            m_ParentReportUI = value
        End Set
    End Property

    Public Sub New(ByVal ParentReportUI As ReportDesignControls.DesignUIBase)
        m_ParentReportUI = ParentReportUI

        ' This runs before m_BaseLine exists, which is why ResizeObject checks it for Nothing; the
        ' line's X2 is set from Me.Width further down instead.
        ResizeObject()
        ParentReportUI.Children.Add(Me)
        Canvas.SetLeft(Me, 0)
        Canvas.SetTop(Me, 0)

        m_BaseLine = New System.Windows.Shapes.Line

        If TypeOf (ParentReportUI) Is ReportDesignControls.DesignUIArea Then
            m_BaseLine.Stroke = Media.Brushes.DarkRed
        Else
            m_BaseLine.Stroke = Media.Brushes.Green
        End If
        m_BaseLine.X1 = 0
        m_BaseLine.X2 = Me.Width
        m_BaseLine.Y1 = 0
        m_BaseLine.Y2 = 0
        m_BaseLine.Opacity = 0.5
        m_BaseLine.HorizontalAlignment = HorizontalAlignment.Stretch
        m_BaseLine.VerticalAlignment = VerticalAlignment.Bottom
        m_BaseLine.StrokeThickness = 2.0
        ' Y1 and Y2 are both 0, so this Bottom offset of 0 is what places the line on the lower
        ' edge of the overlay.
        Canvas.SetBottom(m_BaseLine, 0)
        Canvas.SetLeft(m_BaseLine, 0)

        Me.Children.Add(m_BaseLine)
    End Sub

    Public Sub ResizeObject()
        Me.Width = m_ParentReportUI.Width
        Me.Height = m_ParentReportUI.Height
        ' Keeps the line spanning the full width after each resize.
        If m_BaseLine IsNot Nothing Then
            m_BaseLine.X2 = Me.Width
        End If
    End Sub

    Private Sub ParentReportUI_SizeChanged(ByVal sender As System.Object, ByVal e As System.Windows.SizeChangedEventArgs) Handles m_ParentReportUI.SizeChanged
        ResizeObject()
    End Sub


    Private Sub m_BaseLine_MouseEnter(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles m_BaseLine.MouseEnter
        Me.Cursor = System.Windows.Input.Cursors.SizeNS
    End Sub

    Private Sub m_BaseLine_MouseLeave(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles m_BaseLine.MouseLeave
        Me.Cursor = System.Windows.Input.Cursors.Arrow
    End Sub
End Class
