' Shared report helpers: an ascending font-size list and a factory for a faint, diagonal red
' watermark TextBlock.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

Public Module ReportShared

    Friend FontSizeList() As Short = {8, 9, 10, 11, 12, 14, 16, 18, 20, 22, 24, 26, 28, 36, 48, 72}

    Friend Function CreateWatermark(Message As String, Width As Double, Height As Double) As TextBlock
        Dim tb As New TextBlock With {.Text = Message}
        Dim rt As New RotateTransform(45)
        With tb
            .RenderTransform = rt
            .FontSize = 144
            ' FromScRgb takes alpha first, so this is pure red at 0.3 alpha, further dimmed by
            ' Opacity 0.25.
            .Foreground = New SolidColorBrush(Color.FromScRgb(0.3, 1, 0, 0))
            .Opacity = 0.25
            .TextAlignment = TextAlignment.Center
        End With
        Return tb
    End Function
End Module
