' Builds a small "map" of the report designer: a white canvas with a half-transparent outline that
' holds labelled marker canvases for the report, page, band, header, footer and detail areas.
' DesignUIMap has four constructors, for mirroring the whole report (with page header and footer
' lines), a band, or a detail area. Each DesignUIMapSection adds itself to its map canvas and
' listens to that canvas's SizeChanged, so resizing the map resizes and re-centres the markers.
' Header and footer markers start with no linked area and get one later through UpdateSubSections
' or UpdatePageSections, whose ReportSection setter renames and relabels the marker.
Option Explicit On

Imports System.Windows.Controls

Namespace ReportDesignControls
Public Class DesignUIMap
    Inherits Canvas

    ''' <summary>
    ''' Designer canvas this map mirrors; in the report and band constructors its Height replaces
    ''' the Height argument.
    ''' </summary>
    Private m_ReportSectionCanvas As Canvas
    Private m_Rect As System.Windows.Shapes.Rectangle
    Private m_PageHeaderLine As System.Windows.Shapes.Line
    Private m_PageFooterLine As System.Windows.Shapes.Line

    ''' <summary>
    ''' Which markers exist depends on the constructor: report maps set band, header, footer and
    ''' both page markers; band maps set band, header and footer; detail maps set only the detail
    ''' marker.
    ''' </summary>
    Private m_BandUIMap As DesignUIMapSection
    Private m_HeaderUIMap As DesignUIMapSection
    Private m_FooterUIMap As DesignUIMapSection
    Private m_DetailUIMap As DesignUIMapSection
    Private m_PageHeaderUIMap As DesignUIMapSection = Nothing
    Private m_PageFooterUIMap As DesignUIMapSection = Nothing

    Protected Friend ReadOnly Property ReportSectionCanvas() As Canvas
        Get
            Return m_ReportSectionCanvas
        End Get
    End Property

    ''' <summary>
    ''' The map adds itself to the designer canvas before drawing, so the markers created below are
    ''' nested inside a canvas that is already in the visual tree.
    ''' </summary>
    Public Sub New(ByVal DesignUICanvas As DesignUICanvas, ByVal Width As Int16, ByVal Height As Int16, ByVal PageHeaderHeight As Int16, ByVal PageFooterHeight As Int16)
        'Called to draw the main frame of the report

        DesignUICanvas.Children.Add(Me)
        m_ReportSectionCanvas = DesignUICanvas.ReportUIReport
        Name = "Report_Map"
        Me.Height = Height
        Me.Width = Width
        Background = System.Windows.Media.Brushes.White
        ' The Height argument is overwritten here, so the map always matches the mirrored canvas's
        ' height.
        Me.Height = ReportSectionCanvas.Height

        ' CShort throws an OverflowException above 32767, so map widths must stay in Int16 range.
        ' The header line sits PageHeaderHeight below the top and the footer line PageFooterHeight
        ' above the bottom.
        m_PageHeaderLine = DrawHeaderLine(Me, System.Windows.Media.Brushes.DarkBlue, CShort(Me.Width), PageHeaderHeight)
        m_PageFooterLine = DrawFooterLine(Me, System.Windows.Media.Brushes.DarkBlue, CShort(Me.Width), PageFooterHeight)
        m_Rect = Me.DrawRectangle(Me, System.Windows.Media.Brushes.DarkBlue, CShort(Me.Width), CShort(Me.Height), 0, 0)

        ' Only the report marker gets its canvas now; the others get Nothing and keep their
        ' default names until UpdatePageSections or UpdateSubSections assigns areas. The report
        ' header is offset by the page header height, e.g. map 400 tall and PageHeaderHeight 40
        ' gives a marker at top 40 that is (400 - 40) \ 2 = 180 tall.
        m_BandUIMap = New DesignUIMapSection(DesignUIMapSection.DesignUIMapSectionTypeEnum.Report, Me, ReportSectionCanvas, 0)
        m_PageHeaderUIMap = New DesignUIMapSection(DesignUIMapSection.DesignUIMapSectionTypeEnum.PageHeader, Me, Nothing, 0)
        m_PageFooterUIMap = New DesignUIMapSection(DesignUIMapSection.DesignUIMapSectionTypeEnum.PageFooter, Me, Nothing, 0)
        m_HeaderUIMap = New DesignUIMapSection(DesignUIMapSection.DesignUIMapSectionTypeEnum.ReportHeader, Me, Nothing, PageHeaderHeight)
        m_FooterUIMap = New DesignUIMapSection(DesignUIMapSection.DesignUIMapSectionTypeEnum.ReportFooter, Me, Nothing, PageFooterHeight)
    End Sub

    ''' <summary>
    ''' The band marker's constructor casts ReportSectionCanvas to DesignUIBand, so this overload
    ''' needs a band canvas.
    ''' </summary>
    Public Sub New(ByVal ParentCanvas As Canvas, ByVal ReportSectionCanvas As Canvas, ByVal Width As Int16, ByVal Height As Int16)

        ParentCanvas.Children.Add(Me)
        m_ReportSectionCanvas = ReportSectionCanvas
        Name = ReportSectionCanvas.Name & "_Map"
        Me.Height = Height
        Me.Width = Width
        Background = System.Windows.Media.Brushes.White
        Me.Height = ReportSectionCanvas.Height

        m_Rect = Me.DrawRectangle(Me, System.Windows.Media.Brushes.DarkBlue, CShort(Me.Width), CShort(Me.Height), 0, 0)

        m_BandUIMap = New DesignUIMapSection(DesignUIMapSection.DesignUIMapSectionTypeEnum.Band, Me, ReportSectionCanvas, 0)
        m_HeaderUIMap = New DesignUIMapSection(DesignUIMapSection.DesignUIMapSectionTypeEnum.BandHeader, Me, Nothing, 0)
        m_FooterUIMap = New DesignUIMapSection(DesignUIMapSection.DesignUIMapSectionTypeEnum.BandFooter, Me, Nothing, 0)
    End Sub

    ''' <summary>
    ''' Unlike the report and band constructors, the Height argument is kept here. Any exception
    ''' raised while building, whatever its cause, is reported with the same message box and leaves
    ''' the map partly built.
    ''' </summary>
    Public Sub New(ByVal ParentCanvas As Canvas, ByVal ReportSectionCanvas As Canvas, ByVal Width As Int16, ByVal Height As Int16, ByVal Detail As DesignUIArea)
        Try

            ParentCanvas.Children.Add(Me)
            m_ReportSectionCanvas = ReportSectionCanvas
            Name = ReportSectionCanvas.Name & "_Map"
            Me.Height = Height
            Me.Width = Width
            Background = System.Windows.Media.Brushes.White

            m_Rect = Me.DrawRectangle(Me, System.Windows.Media.Brushes.DarkBlue, CShort(Me.Width), CShort(Me.Height), 0, 0)

            m_DetailUIMap = New DesignUIMapSection(DesignUIMapSection.DesignUIMapSectionTypeEnum.Detail, Me, Detail, 0)
        Catch ex As Exception
            System.Windows.MessageBox.Show("Invalid Section Map Width")
        End Try
    End Sub

    ''' <summary>
    ''' Same as the detail overload above, but the host canvas is both the parent and the mirrored
    ''' canvas.
    ''' </summary>
    Public Sub New(ByVal Canvas As Canvas, ByVal Width As Int16, ByVal Height As Int16, ByVal Detail As DesignUIArea)
        Try
            Canvas.Children.Add(Me)
            m_ReportSectionCanvas = Canvas
            Name = Canvas.Name & "_Map"
            Me.Height = Height
            Me.Width = Width
            Background = System.Windows.Media.Brushes.White

            m_Rect = Me.DrawRectangle(Me, System.Windows.Media.Brushes.DarkBlue, CShort(Me.Width), CShort(Me.Height), 0, 0)

            m_DetailUIMap = New DesignUIMapSection(DesignUIMapSection.DesignUIMapSectionTypeEnum.Detail, Me, Detail, 0)
        Catch ex As Exception
            System.Windows.MessageBox.Show("Invalid Section Map Width")
        End Try
    End Sub

    ''' <summary>
    ''' Needs a report or band map, since only those create the header and footer markers. A Nothing
    ''' argument keeps the current link; a real area goes through the ReportSection setter, which
    ''' relabels the marker.
    ''' </summary>
    Public Sub UpdateSubSections(ByVal Height As Int16, ByVal Header As DesignUIArea, ByVal Footer As DesignUIArea)
        Me.Height = Height
        If Header IsNot Nothing Then m_HeaderUIMap.ReportSection = Header
        If Footer IsNot Nothing Then m_FooterUIMap.ReportSection = Footer
    End Sub

    ''' <summary>
    ''' Needs a report map, the only kind that creates page markers.
    ''' </summary>
    Public Sub UpdatePageSections(ByVal PageHeader As DesignUIArea, ByVal PageFooter As DesignUIArea)
        If PageHeader IsNot Nothing Then m_PageHeaderUIMap.ReportSection = PageHeader
        If PageFooter IsNot Nothing Then m_PageFooterUIMap.ReportSection = PageFooter
    End Sub

    ''' <summary>
    ''' Keeps the outline and the page lines spanning the map after a resize; the section markers
    ''' resize themselves through their own SizeChanged handlers.
    ''' </summary>
    Private Sub ReportUIMap_SizeChanged(ByVal sender As Object, ByVal e As System.Windows.SizeChangedEventArgs) Handles Me.SizeChanged
        If m_Rect IsNot Nothing Then
            m_Rect.Height = Me.Height
            m_Rect.Width = Me.Width
        End If
        If m_PageHeaderLine IsNot Nothing Then m_PageHeaderLine.X2 = Me.Width
        If m_PageFooterLine IsNot Nothing Then m_PageFooterLine.X2 = Me.Width

    End Sub

    ''' <summary>
    ''' The rectangle has a stroke but no fill, so only its outline shows, at half opacity.
    ''' </summary>
    Protected Friend Function DrawRectangle(ByVal Canvas As Canvas, ByVal Stroke As System.Windows.Media.Brush, ByVal Width As Int16, ByVal Height As Int16, ByVal Left As Integer, ByVal Top As Integer) As System.Windows.Shapes.Rectangle
        Dim Rectangle As New System.Windows.Shapes.Rectangle()

        Rectangle.Stroke = Stroke

        Rectangle.Width = Width
        Rectangle.Height = Height
        Rectangle.Opacity = 0.5

        Canvas.SetTop(Rectangle, Top)
        Canvas.SetLeft(Rectangle, Left)
        Canvas.Children.Add(Rectangle)
        Return Rectangle

    End Function


    ''' <summary>
    ''' A zero-height horizontal line from 0 to Width, placed Offset pixels below the top of Canvas.
    ''' </summary>
    Protected Friend Function DrawHeaderLine(ByVal Canvas As Canvas, ByVal Stroke As System.Windows.Media.Brush, ByVal Width As Int16, ByVal Offset As Integer) As System.Windows.Shapes.Line
        Dim Line As New System.Windows.Shapes.Line()

        Line.Stroke = Stroke
        Line.X1 = 0
        Line.X2 = Width
        Line.Y1 = 0
        Line.Y2 = 0
        Line.Opacity = 0.5
        Canvas.SetTop(Line, Offset)
        Canvas.SetLeft(Line, 0)
        Canvas.Children.Add(Line)
        Return Line
    End Function

    ''' <summary>
    ''' Placed with SetBottom rather than SetTop, so the line stays Offset pixels above the bottom
    ''' edge as the canvas height changes.
    ''' </summary>
    Protected Friend Function DrawFooterLine(ByVal Canvas As Canvas, ByVal Stroke As System.Windows.Media.Brush, ByVal Width As Int16, ByVal Offset As Integer) As System.Windows.Shapes.Line
        Dim Line As New System.Windows.Shapes.Line()

        Line.Stroke = Stroke
        Line.X1 = 0
        Line.X2 = Width
        Line.Y1 = 0
        Line.Y2 = 0
        Line.Opacity = 0.5
        Canvas.SetBottom(Line, Offset)
        Canvas.SetLeft(Line, 0)
        Canvas.Children.Add(Line)
        Return Line
    End Function

End Class

''' <summary>
''' One labelled marker inside a DesignUIMap; its type decides size, anchoring edge, label text and
''' orientation.
''' </summary>
Public Class DesignUIMapSection
    Inherits Canvas

    ''' <summary>
    ''' Linked designer area; may be Nothing until the ReportSection setter runs.
    ''' </summary>
    Private m_ReportSection As Canvas
    Private m_Text As System.Windows.Controls.TextBlock


    Private m_DesignUIMapSectionType As DesignUIMapSectionTypeEnum
    ''' <summary>
    ''' Distance from the top for header kinds or from the bottom for footer kinds; also subtracted
    ''' during resizes.
    ''' </summary>
    Private m_Offset As Int16

    Protected Friend Enum DesignUIMapSectionTypeEnum
        Report
        ReportHeader
        ReportFooter
        PageHeader
        PageFooter
        Band
        BandHeader
        BandFooter
        Detail
    End Enum

    ''' <summary>
    ''' The setter reads value.Name, so Nothing is not accepted. Every case except Report and Detail
    ''' casts the area's Parent to DesignUICanvas, so the area must sit directly on one. The Band
    ''' case finds the area in the design by name and shows its owning Band's BandDataColumn. The
    ''' constructor, by contrast, shows Band.Name.
    ''' </summary>
    Protected Friend Property ReportSection() As Canvas
        Get
            Return m_ReportSection
        End Get
        Set(ByVal value As Canvas)
            m_ReportSection = value

            Select Case m_DesignUIMapSectionType
                Case DesignUIMapSectionTypeEnum.Report
                    Name = ReportSection.Name
                    m_Text.Text = "Report"

                Case DesignUIMapSectionTypeEnum.Band
                    Name = ReportSection.Name
                    Dim tArea As AreaBase = ReportShared.FindArea(CType(ReportSection.Parent, DesignUICanvas).Design, ReportSection.Name)
                    m_Text.Text = DirectCast(tArea.Parent, Band).BandDataColumn

                Case DesignUIMapSectionTypeEnum.BandHeader
                    Name = ReportSection.Name
                    Dim tArea As AreaBase = ReportShared.FindArea(CType(ReportSection.Parent, DesignUICanvas).Design, ReportSection.Name)
                    m_Text.Text = "Header"

                Case DesignUIMapSectionTypeEnum.Detail
                    Name = ReportSection.Name
                    m_Text.Text = Name

                Case DesignUIMapSectionTypeEnum.BandFooter
                    Name = ReportSection.Name
                    Dim tArea As AreaBase = ReportShared.FindArea(CType(ReportSection.Parent, DesignUICanvas).Design, ReportSection.Name)
                    m_Text.Text = "Footer"

                Case DesignUIMapSectionTypeEnum.PageHeader
                    Name = ReportSection.Name
                    Dim tArea As AreaBase = ReportShared.FindArea(CType(ReportSection.Parent, DesignUICanvas).Design, ReportSection.Name)
                    m_Text.Text = "Page Header"

                Case DesignUIMapSectionTypeEnum.PageFooter
                    Name = ReportSection.Name
                    Dim tArea As AreaBase = ReportShared.FindArea(CType(ReportSection.Parent, DesignUICanvas).Design, ReportSection.Name)
                    m_Text.Text = "Page Footer"

                Case DesignUIMapSectionTypeEnum.ReportHeader
                    Name = ReportSection.Name
                    Dim tArea As AreaBase = ReportShared.FindArea(CType(ReportSection.Parent, DesignUICanvas).Design, ReportSection.Name)
                    m_Text.Text = "Report Header"

                Case DesignUIMapSectionTypeEnum.ReportFooter
                    Name = ReportSection.Name
                    Dim tArea As AreaBase = ReportShared.FindArea(CType(ReportSection.Parent, DesignUICanvas).Design, ReportSection.Name)
                    m_Text.Text = "Report Footer"

            End Select

        End Set
    End Property

    ''' <summary>
    ''' The first Select sizes the marker: Report and Band become a 20-wide strip of full height,
    ''' and the other kinds take half of the parent's remaining height at full width. The second
    ''' Select anchors each kind and sets its label. The constructor writes m_ReportSection directly
    ''' and does not run the property setter, so Nothing is allowed here.
    ''' </summary>
    Protected Friend Sub New(ByVal ReportUIMapSectionType As DesignUIMapSectionTypeEnum, ByVal ParentCanvas As Canvas, ByVal ReportSection As Canvas, ByVal offset As Int16)

        ParentCanvas.Children.Add(Me)
        ' This subscription is the only way markers follow later map resizes.
        AddHandler ParentCanvas.SizeChanged, AddressOf OwnerCanvas_SizeChanged
        m_DesignUIMapSectionType = ReportUIMapSectionType
        m_ReportSection = ReportSection
        m_Offset = offset
        Background = System.Windows.Media.Brushes.Transparent
        Select Case ReportUIMapSectionType
            Case DesignUIMapSectionTypeEnum.Report
                Name = "Report"
                Height = ParentCanvas.Height - offset
                Width = 20
                Canvas.SetLeft(Me, 20)

            Case DesignUIMapSectionTypeEnum.Band
                Name = "Band"
                Height = ParentCanvas.Height - offset
                Width = 20
                Canvas.SetLeft(Me, 20)

            Case DesignUIMapSectionTypeEnum.BandHeader
                Name = "Header"
                Height = (ParentCanvas.Height - offset) \ 2
                Width = ParentCanvas.Width
                Canvas.SetLeft(Me, 20)

            Case DesignUIMapSectionTypeEnum.Detail
                Name = "Detail"
                Height = (ParentCanvas.Height - offset) \ 2
                Width = ParentCanvas.Width
                Canvas.SetLeft(Me, 0)

            Case DesignUIMapSectionTypeEnum.BandFooter
                Name = "Footer"
                Height = (ParentCanvas.Height - offset) \ 2
                Width = ParentCanvas.Width
                Canvas.SetLeft(Me, 20)

            Case DesignUIMapSectionTypeEnum.PageHeader
                Name = "PageHeader"
                Height = (ParentCanvas.Height - offset) \ 2
                Width = ParentCanvas.Width
                Canvas.SetLeft(Me, 20)

            Case DesignUIMapSectionTypeEnum.PageFooter
                Name = "PageFooter"
                Height = (ParentCanvas.Height - offset) \ 2
                Width = ParentCanvas.Width
                Canvas.SetLeft(Me, 20)

            Case DesignUIMapSectionTypeEnum.ReportHeader
                Name = "ReportHeader"
                Height = (ParentCanvas.Height - offset) \ 2
                Width = ParentCanvas.Width
                Canvas.SetLeft(Me, 20)

            Case DesignUIMapSectionTypeEnum.ReportFooter
                Name = "ReportFooter"
                Height = (ParentCanvas.Height - offset) \ 2
                Width = ParentCanvas.Width
                Canvas.SetLeft(Me, 20)
        End Select

        ' The label starts as the marker's name, e.g. "Detail"; Detail has no case below, so it
        ' keeps this label, left 0 and the default top.
        m_Text = New System.Windows.Controls.TextBlock()
        m_Text.TextWrapping = System.Windows.TextWrapping.Wrap
        m_Text.Text = Name
        Me.Children.Add(m_Text)
        Canvas.SetLeft(m_Text, 0)

        Select Case m_DesignUIMapSectionType
            Case DesignUIMapSectionTypeEnum.Report
                Canvas.SetLeft(Me, 0)
                Canvas.SetTop(Me, offset)
                ' Rotating 270 degrees about the top-left corner makes the text read bottom to top
                ' but lifts it above the strip. The resize handler moves it back down.
                Dim RotateTransform As New System.Windows.Media.RotateTransform(270, 0, 0)
                m_Text.RenderTransform = RotateTransform
                m_Text.Text = "Report"

            Case DesignUIMapSectionTypeEnum.Band
                ' Overrides the left of 20 set by the first Select, so vertical strips sit at the
                ' map's left edge.
                Canvas.SetLeft(Me, 0)
                Canvas.SetTop(Me, offset)
                Dim RotateTransform As New System.Windows.Media.RotateTransform(270, 0, 0)
                m_Text.RenderTransform = RotateTransform
                Dim Band As Band = CType(ReportSection, DesignUIBand).Band
                m_Text.Text = Band.Name

            Case DesignUIMapSectionTypeEnum.BandHeader
                Canvas.SetTop(m_Text, 0)
                Canvas.SetTop(Me, offset)

            Case DesignUIMapSectionTypeEnum.BandFooter
                ' Footer kinds anchor to the bottom edge, both the label within the marker and the
                ' marker within the map.
                Canvas.SetBottom(m_Text, 0)
                Canvas.SetBottom(Me, offset)

            Case DesignUIMapSectionTypeEnum.PageHeader
                Canvas.SetTop(m_Text, 0)
                Canvas.SetTop(Me, offset)

            Case DesignUIMapSectionTypeEnum.PageFooter
                Canvas.SetBottom(m_Text, 0)
                Canvas.SetBottom(Me, offset)

            Case DesignUIMapSectionTypeEnum.ReportHeader
                Canvas.SetTop(m_Text, 0)
                Canvas.SetTop(Me, offset)

            Case DesignUIMapSectionTypeEnum.ReportFooter
                Canvas.SetBottom(m_Text, 0)
                Canvas.SetBottom(Me, offset)

        End Select


    End Sub

    ''' <summary>
    ''' The sender is the parent map canvas. Report and Band ignore the offset and take its full
    ''' height. Detail takes height minus offset at full width. Every other kind takes half the
    ''' remaining height and width minus 20, so it does not cover the 20-pixel label strip. Example:
    ''' map 400 tall, offset 40 gives a header 180 tall.
    ''' </summary>
    Private Sub OwnerCanvas_SizeChanged(ByVal sender As Object, ByVal e As System.Windows.SizeChangedEventArgs)
        Try
            Select Case m_DesignUIMapSectionType
                Case DesignUIMapSectionTypeEnum.Report, DesignUIMapSectionTypeEnum.Band
                    Me.Height = CType(sender, Canvas).Height
                    Me.Width = 20
                    ' Centres the rotated label vertically: with height 300 and text 60 long, top
                    ' = 120 + 60 = 180, so the upward-drawn text spans 120 to 180.
                    Canvas.SetTop(m_Text, (Me.Height - m_Text.ActualWidth) \ 2 + m_Text.ActualWidth)

                Case DesignUIMapSectionTypeEnum.Detail
                    Me.Height = CType(sender, Canvas).Height - m_Offset
                    Me.Width = CType(sender, Canvas).Width

                Case Else
                    Me.Height = (CType(sender, Canvas).Height - m_Offset) \ 2
                    Me.Width = CType(sender, Canvas).Width - 20

            End Select
        Catch ex As Exception

        End Try
    End Sub

End Class
End Namespace
