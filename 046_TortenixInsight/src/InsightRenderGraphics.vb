Imports System.Drawing.Drawing2D
Imports Media = System.Windows.Media

''' <summary>
''' Draws the pages that ReportDocument and LabelDocument write (InsightRenderPage and its
''' children) with GDI+, for the document view, printing and the page pictures of published
''' documents. Positions and sizes are in the designer's units (1/96 inch).
''' </summary>
Friend Class InsightRenderGraphics

    ''' <summary>
    ''' Looks up a report image by its key; Nothing when the key is unknown.
    ''' </summary>
    Private ReadOnly m_ImageResolver As Func(Of String, Image)

    Friend Sub New(ImageResolver As Func(Of String, Image))
        m_ImageResolver = ImageResolver
    End Sub

    ''' <summary>
    ''' Draws one page at the origin of the graphics' current transform.
    ''' </summary>
    Friend Sub DrawPage(g As Graphics, Page As InsightRenderPage)
        g.SmoothingMode = SmoothingMode.AntiAlias
        g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
        For Each Child As InsightRenderObject In Page.Children
            Dim state As GraphicsState = g.Save()
            Try
                ' Rotation turns about the item's top-left corner.
                g.TranslateTransform(Child.Left, Child.Top)
                If Child.Angle <> 0 Then g.RotateTransform(Child.Angle)
                DrawItem(g, Child)
            Finally
                g.Restore(state)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Draws the page on a white bitmap of the page's size at 96 dpi.
    ''' </summary>
    Friend Function DrawPageBitmap(Page As InsightRenderPage) As Bitmap
        Dim bmp As New Bitmap(Math.Max(1, CInt(Page.Width)), Math.Max(1, CInt(Page.Height)))
        bmp.SetResolution(96, 96)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            DrawPage(g, Page)
        End Using
        Return bmp
    End Function

    Private Sub DrawItem(g As Graphics, Item As InsightRenderObject)
        ' Items written without an opacity count as opaque.
        Dim Alpha As Double = If(Item.Opacity <= 0, 1, Math.Min(1, Item.Opacity))

        If TypeOf Item Is InsightRenderLabel Then
            With DirectCast(Item, InsightRenderLabel)
                DrawText(g, Alpha, .Width, .Height, .Text, .TextHAlignment, .TextVAlignment, .FontFamilyName, .FontSize, .FontStyle, .Fontweight, .TextDecoration, .Background, .Foreground, .MultiLine)
                DrawBorders(g, Alpha, .Width, .Height, .TopBorder, .BottomBorder, .LeftBorder, .RightBorder, .BorderStroke, .BorderStrokeThickness)
            End With
        ElseIf TypeOf Item Is InsightRenderPageNo Then
            With DirectCast(Item, InsightRenderPageNo)
                DrawText(g, Alpha, .Width, .Height, .Text, .TextHAlignment, .TextVAlignment, .FontFamilyName, .FontSize, .FontStyle, .Fontweight, .TextDecoration, .Background, .Foreground, False)
                DrawBorders(g, Alpha, .Width, .Height, .TopBorder, .BottomBorder, .LeftBorder, .RightBorder, .BorderStroke, .BorderStrokeThickness)
            End With
        ElseIf TypeOf Item Is InsightRenderFormTextBox Then
            With DirectCast(Item, InsightRenderFormTextBox)
                DrawText(g, Alpha, .Width, .Height, .Text, .TextHAlignment, .TextVAlignment, .FontFamilyName, .FontSize, .FontStyle, .Fontweight, .TextDecoration, .Background, .Foreground, .MultiLine)
                DrawBorders(g, Alpha, .Width, .Height, .TopBorder, .BottomBorder, .LeftBorder, .RightBorder, .BorderStroke, .BorderStrokeThickness)
            End With
        ElseIf TypeOf Item Is InsightRenderFormCheckBox Then
            With DirectCast(Item, InsightRenderFormCheckBox)
                DrawTick(g, Alpha, .Height, .Checked, False, .Foreground)
                g.TranslateTransform(.Height, 0)
                DrawText(g, Alpha, CShort(Math.Max(0, .Width - .Height)), .Height, .Text, .TextHAlignment, .TextVAlignment, .FontFamilyName, .FontSize, .FontStyle, .Fontweight, .TextDecoration, .Background, .Foreground, False)
            End With
        ElseIf TypeOf Item Is InsightRenderFormRadioButton Then
            With DirectCast(Item, InsightRenderFormRadioButton)
                DrawTick(g, Alpha, .Height, .Checked, True, .Foreground)
                g.TranslateTransform(.Height, 0)
                DrawText(g, Alpha, CShort(Math.Max(0, .Width - .Height)), .Height, .Text, .TextHAlignment, .TextVAlignment, .FontFamilyName, .FontSize, .FontStyle, .Fontweight, .TextDecoration, .Background, .Foreground, False)
            End With
        ElseIf TypeOf Item Is InsightRenderFormDropDown Then
            With DirectCast(Item, InsightRenderFormDropDown)
                Dim Shown As String = If(String.IsNullOrEmpty(.SelectedValue), .Text, .SelectedValue)
                DrawText(g, Alpha, .Width, .Height, Shown, .TextHAlignment, .TextVAlignment, .FontFamilyName, .FontSize, .FontStyle, .Fontweight, .TextDecoration, .Background, .Foreground, False)
                DrawBorders(g, Alpha, .Width, .Height, .TopBorder, .BottomBorder, .LeftBorder, .RightBorder, .BorderStroke, .BorderStrokeThickness)
            End With
        ElseIf TypeOf Item Is InsightRenderLine Then
            With DirectCast(Item, InsightRenderLine)
                If .StrokeThickness > 0 AndAlso .Stroke IsNot Nothing Then
                    Using p As New Pen(ToColor(.Stroke, Alpha), .StrokeThickness)
                        g.DrawLine(p, .x1, .y1, .x2, .y2)
                    End Using
                End If
            End With
        ElseIf TypeOf Item Is InsightRenderRectangle Then
            With DirectCast(Item, InsightRenderRectangle)
                Using path As GraphicsPath = RoundedRectangle(.Width, .Height, .RadiusX, .RadiusY)
                    If .Fill IsNot Nothing Then
                        Using b As New SolidBrush(ToColor(.Fill, Alpha))
                            g.FillPath(b, path)
                        End Using
                    End If
                    If .StrokeThickness > 0 AndAlso .Stroke IsNot Nothing Then
                        Using p As New Pen(ToColor(.Stroke, Alpha), .StrokeThickness)
                            g.DrawPath(p, path)
                        End Using
                    End If
                End Using
            End With
        ElseIf TypeOf Item Is InsightRenderImage Then
            With DirectCast(Item, InsightRenderImage)
                Dim img As Image = If(m_ImageResolver Is Nothing, Nothing, m_ImageResolver(.ImageName))
                If img IsNot Nothing Then g.DrawImage(img, New Rectangle(0, 0, .Width, .Height))
            End With
        ElseIf TypeOf Item Is InsightRenderChart Then
            DrawChart(g, DirectCast(Item, InsightRenderChart))
        ElseIf TypeOf Item Is InsightRenderPage Then
            DrawPage(g, DirectCast(Item, InsightRenderPage))
        End If
    End Sub

    Private Sub DrawText(g As Graphics, Alpha As Double, Width As Short, Height As Short, Text As String,
                         HAlign As System.Windows.TextAlignment, VAlign As System.Windows.VerticalAlignment,
                         FontFamilyName As String, FontSize As Single, FontStyle As System.Windows.FontStyle,
                         FontWeight As System.Windows.FontWeight, Decoration As ReportTypes.TextDecorationEnum,
                         Background As Media.SolidColorBrush, Foreground As Media.SolidColorBrush, MultiLine As Boolean)
        Dim Box As New RectangleF(0, 0, Width, Height)
        If Background IsNot Nothing AndAlso Background.Color.A > 0 Then
            Using b As New SolidBrush(ToColor(Background, Alpha))
                g.FillRectangle(b, Box)
            End Using
        End If
        If String.IsNullOrEmpty(Text) Then Exit Sub

        Dim Style As Drawing.FontStyle = Drawing.FontStyle.Regular
        If FontWeight.ToOpenTypeWeight >= System.Windows.FontWeights.SemiBold.ToOpenTypeWeight Then Style = Style Or Drawing.FontStyle.Bold
        If FontStyle <> System.Windows.FontStyles.Normal Then Style = Style Or Drawing.FontStyle.Italic
        If (Decoration And ReportTypes.TextDecorationEnum.Underline) <> 0 Then Style = Style Or Drawing.FontStyle.Underline
        If (Decoration And ReportTypes.TextDecorationEnum.Strikethrough) <> 0 Then Style = Style Or Drawing.FontStyle.Strikeout

        ' Font sizes are in designer units (1/96 inch), like every other measure on the page.
        Using f As New Font(If(String.IsNullOrEmpty(FontFamilyName), CStr(ReportTypes.ReportDefaultFontFamilyName), FontFamilyName), If(FontSize > 0, FontSize, 12), Style, GraphicsUnit.Pixel)
            Using sf As New StringFormat()
                Select Case HAlign
                    Case System.Windows.TextAlignment.Center : sf.Alignment = StringAlignment.Center
                    Case System.Windows.TextAlignment.Right : sf.Alignment = StringAlignment.Far
                    Case Else : sf.Alignment = StringAlignment.Near
                End Select
                Select Case VAlign
                    Case System.Windows.VerticalAlignment.Center : sf.LineAlignment = StringAlignment.Center
                    Case System.Windows.VerticalAlignment.Bottom : sf.LineAlignment = StringAlignment.Far
                    Case Else : sf.LineAlignment = StringAlignment.Near
                End Select
                If Not MultiLine Then sf.FormatFlags = StringFormatFlags.NoWrap
                sf.Trimming = StringTrimming.None
                Using b As New SolidBrush(If(Foreground Is Nothing, Color.FromArgb(CInt(255 * Alpha), Color.Black), ToColor(Foreground, Alpha)))
                    ' Heights of 0 mean the item grows with its text.
                    If Height <= 0 OrElse Width <= 0 Then
                        g.DrawString(Text, f, b, 0, 0)
                    Else
                        g.DrawString(Text, f, b, Box, sf)
                    End If
                End Using
            End Using
        End Using
    End Sub

    Private Sub DrawBorders(g As Graphics, Alpha As Double, Width As Short, Height As Short,
                            Top As ReportTypes.BorderTypeEnum, Bottom As ReportTypes.BorderTypeEnum,
                            Left As ReportTypes.BorderTypeEnum, Right As ReportTypes.BorderTypeEnum,
                            Stroke As Media.SolidColorBrush, Thickness As Double)
        Dim c As Color = If(Stroke Is Nothing, Color.FromArgb(CInt(255 * Alpha), Color.Black), ToColor(Stroke, Alpha))
        Dim t As Single = CSng(If(Thickness > 0, Thickness, 1))
        Using p As New Pen(c, t)
            DrawBorderLine(g, p, Top, 0, 0, Width, 0, 0, 3)
            DrawBorderLine(g, p, Bottom, 0, Height, Width, Height, 0, -3)
            DrawBorderLine(g, p, Left, 0, 0, 0, Height, 3, 0)
            DrawBorderLine(g, p, Right, Width, 0, Width, Height, -3, 0)
        End Using
    End Sub

    Private Sub DrawBorderLine(g As Graphics, p As Pen, Kind As ReportTypes.BorderTypeEnum, x1 As Single, y1 As Single, x2 As Single, y2 As Single, dx As Single, dy As Single)
        If Kind = ReportTypes.BorderTypeEnum.None Then Exit Sub
        g.DrawLine(p, x1, y1, x2, y2)
        ' A double line is a second line drawn inside the first.
        If Kind = ReportTypes.BorderTypeEnum.DoubleLine Then g.DrawLine(p, x1 + dx, y1 + dy, x2 + dx, y2 + dy)
    End Sub

    Private Sub DrawTick(g As Graphics, Alpha As Double, Size As Short, Checked As Boolean, Round As Boolean, Foreground As Media.SolidColorBrush)
        Dim s As Single = Math.Max(6, Math.Min(CInt(Size), 16)) - 2
        Dim r As New RectangleF(1, Math.Max(0, (Size - s) / 2), s, s)
        Using p As New Pen(If(Foreground Is Nothing, Color.Black, ToColor(Foreground, Alpha)))
            If Round Then g.DrawEllipse(p, r) Else g.DrawRectangle(p, r.X, r.Y, r.Width, r.Height)
            If Checked Then
                Using b As New SolidBrush(p.Color)
                    Dim inner As RectangleF = RectangleF.Inflate(r, -s / 4, -s / 4)
                    If Round Then g.FillEllipse(b, inner) Else g.FillRectangle(b, inner)
                End Using
            End If
        End Using
    End Sub

    ''' <summary>
    ''' A chart is drawn as plain bars of its y values, labelled with the x values.
    ''' </summary>
    Private Sub DrawChart(g As Graphics, Chart As InsightRenderChart)
        Dim Box As New Rectangle(0, 0, Chart.Width, Chart.Height)
        If Chart.ChartBorder Then
            Using p As New Pen(Color.Black, CSng(If(Chart.BorderStrokeThickness > 0, Chart.BorderStrokeThickness, 1)))
                g.DrawRectangle(p, Box)
            End Using
        End If
        Dim Points = Chart.DataContext
        If Points Is Nothing OrElse Points.Count = 0 OrElse Chart.Width < 10 OrElse Chart.Height < 20 Then Exit Sub
        Dim MaxValue As Decimal = Points.Max(Function(p) Math.Max(p.yAxis, p.y1Axis))
        If MaxValue <= 0 Then MaxValue = 1
        Dim LabelHeight As Integer = 14
        Dim BarWidth As Single = CSng((Chart.Width - 10) / Points.Count)
        Using f As New Font(CStr(ReportTypes.ReportDefaultFontFamilyName), 9, GraphicsUnit.Pixel)
            For i As Integer = 0 To Points.Count - 1
                Dim h As Single = CSng((Chart.Height - LabelHeight - 10) * Points(i).yAxis / MaxValue)
                Dim x As Single = 5 + i * BarWidth
                g.FillRectangle(Brushes.SteelBlue, x + 1, Chart.Height - LabelHeight - h, Math.Max(1, BarWidth - 2), h)
                g.DrawString(Points(i).xAxis, f, Brushes.Black, New RectangleF(x, Chart.Height - LabelHeight, BarWidth, LabelHeight))
            Next
        End Using
    End Sub

    Private Shared Function RoundedRectangle(Width As Short, Height As Short, RadiusX As Short, RadiusY As Short) As GraphicsPath
        Dim path As New GraphicsPath()
        Dim rx As Single = Math.Min(CSng(RadiusX), Width / 2.0F)
        Dim ry As Single = Math.Min(CSng(RadiusY), Height / 2.0F)
        If rx <= 0 OrElse ry <= 0 Then
            path.AddRectangle(New RectangleF(0, 0, Width, Height))
        Else
            path.AddArc(0, 0, rx * 2, ry * 2, 180, 90)
            path.AddArc(Width - rx * 2, 0, rx * 2, ry * 2, 270, 90)
            path.AddArc(Width - rx * 2, Height - ry * 2, rx * 2, ry * 2, 0, 90)
            path.AddArc(0, Height - ry * 2, rx * 2, ry * 2, 90, 90)
            path.CloseFigure()
        End If
        Return path
    End Function

    Private Shared Function ToColor(Brush As Media.SolidColorBrush, Alpha As Double) As Color
        Dim c As Media.Color = Brush.Color
        Return Color.FromArgb(CInt(c.A * Alpha * Math.Max(0, Math.Min(1, If(Brush.Opacity <= 0, 1, Brush.Opacity)))), c.R, c.G, c.B)
    End Function

End Class
