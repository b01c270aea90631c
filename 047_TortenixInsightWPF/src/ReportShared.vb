' Shared report helpers: a fixed ascending list of sixteen font sizes, and a factory that returns
' a large red TextBlock rotated 45 degrees for use as a watermark.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

Imports Tortenix.Models
Imports Tortenix.ViewModels
Imports Tortenix.Core.ViewModels

Public Module ReportShared

    Friend FontSizeList() As Int16 = {8, 9, 10, 11, 12, 14, 16, 18, 20, 22, 24, 26, 28, 36, 48, 72}

    Friend Function CreateWatermark(Message As String,
                                    Width As Double,
                                    Height As Double) As TextBlock
        Dim text As New TextBlock()
        text.Text = Message

        'Rotate the text 45 degrees
        Dim rt As New RotateTransform(45)


        ' By default, RenderTransform rotates about the element's top-left corner and does not
        ' change its layout size.
        text.RenderTransform = rt


        text.FontSize = 144

        'Use 30% opaque, red text.
        text.Foreground =
          New SolidColorBrush(Color.FromScRgb(0.3F, 1.0F, 0F, 0F))

        ' Opacity multiplies with the brush's 0.3 alpha, so the text renders at about 0.3 × 0.25 =
        ' 0.075 of full strength.
        text.Opacity = 0.25
        text.TextAlignment = TextAlignment.Center

        Return text

    End Function

End Module
