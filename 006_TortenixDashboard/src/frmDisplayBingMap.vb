' Shows one teacher journey between two postcodes: Display fills the text boxes and keeps the
' route response, then starts a BackgroundWorker and opens the form modally. RefreshMap is the
' only place the worker is started, and resize, drag and Display all go through it, so Display
' must run first to create the worker. The worker's results come back through the shared MapImage
' field. A drag on the image sets PanDistance before asking for a new map, and Paint draws route
' points over the image.
Imports Tortenix.DataProxy
Imports Tortenix.CoreV4.CoreFunctions
Imports Tortenix.DataObject
Imports System.IO
Imports Infragistics.Win.UltraWinToolbars
Imports System.ComponentModel

Public Class frmDisplayBingMap

    ''' <summary>
    ''' Declared with no type, so it holds an Object; Paint draws only when it is set.
    ''' </summary>
    Private mapRouteResponse
    Private MapImage As System.Drawing.Image
    Private MouseDownLocation As Point
    Private bwGetMap As BackgroundWorker
    ''' <summary>
    ''' Starts at 50 and is replaced by the length of each drag.
    ''' </summary>
    Private PanDistance As Integer = 50
    Private LegPoints As New List(Of Tortenix.Manager.DataProxy.TortenixBingProxyService.Location)
    ''' <summary>
    ''' WithEvents lets docToPrint_PrintPage bind through Handles.
    ''' </summary>
    Private WithEvents docToPrint As New Infragistics.Win.Printing.UltraPrintDocument

    Public Sub Display(drTeacherTravel As DataObject.dtoTeacherTravel, routeResponse As Manager.DataObject.TortenixBing.BingResponse)
        txtFrom.Text = drTeacherTravel.FromPostCode
        txtTo.Text = drTeacherTravel.ToPostCode
        txtDistance.Text = Math.Round(drTeacherTravel.TravelDistance, 2) & " Miles "
        If drTeacherTravel.TravelTime < 60 Then
            txtTravelTime.Text = drTeacherTravel.TravelTime & " Minutes"
        Else
            ' Splits minutes into hours and remainder, e.g. 135 gives 135\60 = 2 and 135 - 120 =
            ' 15, shown as "2Hrs 15 Minutes".
            txtTravelTime.Text = drTeacherTravel.TravelTime \ 60 & "Hrs " & drTeacherTravel.TravelTime - (drTeacherTravel.TravelTime \ 60) * 60 & " Minutes"
        End If

        mapRouteResponse = routeResponse

        Dim rowtext As New Text.StringBuilder("")

        bwGetMap = New BackgroundWorker
        AddHandler bwGetMap.DoWork, AddressOf bwGetMap_DoWork
        AddHandler bwGetMap.RunWorkerCompleted, AddressOf bwGetMap_RunWorkerCompleted
        ' Starting the load before ShowDialog lets the map load while the modal form opens, since
        ' ShowDialog blocks until it closes.
        RefreshMap()
        Me.ShowDialog()
    End Sub

    Private Sub frmDisplayBingMap_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        getRibbonTab("File").Ribbon.Tabs(0).Groups(0).Caption = "File"
        MergeRibbon("BingMap_", getRibbonTab("File"), Me.tbManager, 0)
    End Sub

    Private Sub bwGetMap_DoWork(sender As Object, e As DoWorkEventArgs)
        Dim width = Me.SplitContainer1.Panel2.Width
        Dim height = Me.SplitContainer1.Panel2.Height
        ' The first load has no image yet and uses a fixed 466 x 375 size instead of the panel
        ' size.
        If MapImage Is Nothing Then
            width = 466
            height = 375
        End If

        ' Clamps the size to 80..900 by 80..834, so a 1200 x 300 panel becomes 900 x 300.
        If width > 900 Then width = 900
        If width < 80 Then width = 80
        If height > 834 Then height = 834
        If height < 80 Then height = 80

    End Sub

    Private Sub bwGetMap_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs)
        imgMap.Image = MapImage
        LoadingCircle.Active = False
        If Me.StatusBar.Panels.Count <> 0 Then
            Me.StatusBar.Panels(1).Text = "Done"
        End If
    End Sub

    Private Sub RefreshMap()
        ' Resize can fire before Display creates the worker, and RunWorkerAsync throws while busy,
        ' so requests made during a load are dropped rather than queued.
        If bwGetMap IsNot Nothing AndAlso Not bwGetMap.IsBusy Then
            LoadingCircle.Active = True
            If Me.StatusBar.Panels.Count <> 0 Then
                Me.StatusBar.Panels(1).Text = "Processing...."
            End If
            bwGetMap.RunWorkerAsync()
        End If
    End Sub

    Private Sub imgMap_MouseDown(sender As Object, e As MouseEventArgs) Handles imgMap.MouseDown
        MouseDownLocation = e.Location
        imgMap.Cursor = Cursors.Hand
    End Sub

    Private Sub imgMap_MouseUp(sender As Object, e As MouseEventArgs) Handles imgMap.MouseUp
        imgMap.Cursor = Cursors.Default
        Dim deltaX As Double = MouseDownLocation.X - e.Location.X
        Dim deltaY As Double = MouseDownLocation.Y - e.Location.Y
        ' A release within one pixel on both axes counts as a click and is ignored.
        If Math.Abs(deltaY) <= 1 And Math.Abs(deltaX) <= 1 Then Exit Sub
        Dim AngleDegs As Double
        ' The angle is a bearing measured from the downward drag direction, e.g. from (100,100) to
        ' (150,150) gives deltaX = deltaY = -50 and 270 + 45 = 315.
        If Math.Abs(deltaX) <= 1 Then
            If deltaY < 0 Then
                AngleDegs = 0
            Else
                AngleDegs = 180
            End If
        ElseIf Math.Abs(deltaY) <= 1 Then
            If deltaX < 0 Then
                AngleDegs = 270
            Else
                AngleDegs = 90
            End If
        Else
            If deltaY < 0 Then
                If deltaX < 0 Then
                    AngleDegs = 270 + Math.Atan(-deltaY / -deltaX) * 180 / Math.PI
                Else
                    AngleDegs = Math.Atan(deltaX / -deltaY) * 180 / Math.PI
                End If
            Else
                If deltaX < 0 Then
                    AngleDegs = 180 + Math.Atan(-deltaX / deltaY) * 180 / Math.PI
                Else
                    AngleDegs = 90 + Math.Atan(deltaY / deltaX) * 180 / Math.PI
                End If
            End If
        End If

        ' Straight-line drag length, e.g. 50 and 50 give 70.71, stored in the Integer field as 71.
        PanDistance = Math.Sqrt((Math.Abs(deltaY) ^ 2 + Math.Abs(deltaX) ^ 2))

        RefreshMap()
    End Sub

    Private Sub imgMap_Paint(sender As Object, e As PaintEventArgs) Handles imgMap.Paint
        If mapRouteResponse IsNot Nothing Then
            Dim XYS As New List(Of Point)
            Using proxy As New Manager.DataProxy.TortenixBingProxy

            End Using

            Using gpath As New System.Drawing.Drawing2D.GraphicsPath(Drawing2D.FillMode.Alternate)
                ' AddLines needs at least one point, so an empty list draws nothing.
                If XYS.Count > 0 Then
                    gpath.AddLines(XYS.ToArray)
                    Using routePen As New Pen(Brushes.CadetBlue, 2)
                        e.Graphics.DrawPath(routePen, gpath)
                    End Using
                End If
            End Using
        End If
    End Sub
    Private Sub imgMap_Resize(sender As Object, e As EventArgs) Handles imgMap.Resize
        RefreshMap()
    End Sub

    Private Sub docToPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles docToPrint.PrintPage

    End Sub

End Class
