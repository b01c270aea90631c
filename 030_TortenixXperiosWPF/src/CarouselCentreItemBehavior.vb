' Publishes, as the attached CentreItem property, the data item whose visual sits nearest the
' horizontal middle of a XamCarouselListBox, counting only items on or below its vertical middle.
' Setting Enable to true hooks Loaded. Each Loaded creates a LayoutUpdated handler, stores it in a
' private attached property and attaches it. Every layout pass then walks the visual tree for
' Grids whose DataContext is one of the carousel's items and measures their positions. Setting
' Enable to false unhooks Loaded and removes the stored LayoutUpdated handler.
Imports Infragistics.Windows.Controls
Imports System.Windows.Media
Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' Tracks the item in the centre of an <see cref="XamCarouselListBox"/>
''' </summary>
Public Class CarouselCentreItemBehavior
    Inherits DependencyObject

    ''' <summary>
    ''' Marks the center item
    ''' </summary>
    ''' <remarks>Supports binding.</remarks>
    Public Shared ReadOnly CentreItemProperty As DependencyProperty =
          DependencyProperty.RegisterAttached("CentreItem",
          GetType(Object), GetType(CarouselCentreItemBehavior),
          New PropertyMetadata(Nothing))

    ''' <summary>
    ''' Enables the centre item behavior.
    ''' </summary>
    Public Shared ReadOnly EnableProperty As DependencyProperty = _
          DependencyProperty.RegisterAttached("Enable", _
          GetType(Boolean), GetType(CarouselCentreItemBehavior), _
          New PropertyMetadata(False, AddressOf OnEnableChanged))

    ''' <summary>
    ''' Holds the LayoutUpdated delegate for each carousel so the same instance can be removed
    ''' later, since a new lambda would not match in RemoveHandler.
    ''' </summary>
    Private Shared ReadOnly LayoutHandlerProperty As DependencyProperty =
          DependencyProperty.RegisterAttached("LayoutHandler",
          GetType(EventHandler), GetType(CarouselCentreItemBehavior),
          New PropertyMetadata(Nothing))


    Public Shared Sub SetCentreItem(ByVal obj As DependencyObject,
                                    ByVal value As Object)
        obj.SetValue(CentreItemProperty, value)
    End Sub

    Public Shared Function GetCentreItem(ByVal obj As DependencyObject) _
          As Object
        Return obj.GetValue(CentreItemProperty)
    End Function

    Public Shared Sub SetEnable(ByVal obj As DependencyObject,
                                ByVal value As Boolean)
        obj.SetValue(EnableProperty, value)
    End Sub

    Public Shared Function GetEnable(ByVal obj As DependencyObject) _
          As Boolean
        Return obj.GetValue(EnableProperty)
    End Function

    Private Shared Sub SetLayoutHandler( _
          ByVal obj As DependencyObject, ByVal value As EventHandler)
        obj.SetValue(LayoutHandlerProperty, value)
    End Sub

    Private Shared Function GetLayoutHandler( _
          ByVal obj As DependencyObject) As EventHandler
        Return obj.GetValue(LayoutHandlerProperty)
    End Function

    Private Shared Sub OnEnableChanged(ByVal d As DependencyObject, _
          ByVal e As DependencyPropertyChangedEventArgs)
        ' Only XamCarouselListBox hosts are handled, and Enable has no effect on other elements.
        ' Enabling only subscribes to Loaded, so centre tracking starts at the next Loaded event.
        Dim carousel As XamCarouselListBox = TryCast(d, XamCarouselListBox)
        If carousel IsNot Nothing Then
            If CType(e.NewValue, Boolean) = True Then
                AddHandler carousel.Loaded, New RoutedEventHandler(AddressOf Carousel_Loaded)
            Else
                RemoveHandler carousel.Loaded, AddressOf Carousel_Loaded
                Dim layoutHandler As EventHandler = GetLayoutHandler(carousel)
                If layoutHandler IsNot Nothing Then
                    RemoveHandler carousel.LayoutUpdated, layoutHandler
                    SetLayoutHandler(carousel, Nothing)
                End If
            End If
        End If
    End Sub

    Private Shared Sub Carousel_Loaded(ByVal sender As Object, _
          ByVal e As RoutedEventArgs)
        Dim carousel As XamCarouselListBox = TryCast(sender, XamCarouselListBox)
        If carousel IsNot Nothing Then
            ' Loaded can fire more than once, so any handler from an earlier load is removed
            ' first. This keeps a single LayoutUpdated subscription per carousel.
            Dim oldHandler As EventHandler = GetLayoutHandler(carousel)
            If oldHandler IsNot Nothing Then
                RemoveHandler carousel.LayoutUpdated, oldHandler
            End If
            Dim layoutHandler As New EventHandler(Sub(s, args) UpdateCentreItem(carousel))
            SetLayoutHandler(carousel, layoutHandler)
            AddHandler carousel.LayoutUpdated, layoutHandler
        End If
    End Sub

    Private Shared Function FindItemGrids(ByVal parent As DependencyObject, _
          ByVal items As IEnumerable) As List(Of Grid)
        Dim grids As New List(Of Grid)
        ' Walks the tree depth first: a matching Grid is added and its own descendants are still
        ' searched, so results come back in visual-tree order. Contains uses each item's default
        ' equality and scans the item list once per Grid visited.
        For i As Integer = 0 To VisualTreeHelper.GetChildrenCount(parent) - 1
            Dim child As DependencyObject = _
                  VisualTreeHelper.GetChild(parent, i)
            Dim grid As Grid = TryCast(child, Grid)
            If grid IsNot Nothing AndAlso _
                  items.Cast(Of Object).Contains(grid.DataContext) Then
                grids.Add(grid)
            End If

            grids.AddRange(FindItemGrids(child, items))
        Next

        Return grids
    End Function

    Private Shared Sub UpdateCentreItem(ByVal carousel As XamCarouselListBox)
        ' Returns early before the carousel has been measured or while no item Grids exist. In
        ' both cases the previous CentreItem stays as it was.
        If carousel.ActualWidth = 0 Then Return
        Dim itemGrids As List(Of Grid) = _
              FindItemGrids(carousel, carousel.Items)
        If itemGrids.Count = 0 Then Return

        Dim centreX As Double = carousel.ActualWidth / 2
        Dim centreY As Double = carousel.ActualHeight / 2
        Dim minDistance As Double = Double.MaxValue
        Dim centreItem As Object = Nothing

        For Each itemGrid As Grid In itemGrids
            If itemGrid.ActualWidth = 0 OrElse _
                  itemGrid.ActualHeight = 0 Then
                Continue For
            End If

            ' Example: a 400×300 carousel gives a centre of (200,150). A 100×60 grid at (150,160)
            ' has its centre at (200,190), passes the vertical test and scores a distance of 0. A
            ' grid whose centre Y is 120 is skipped.
            Dim gridPos As Point = itemGrid.TransformToAncestor(carousel) _
                  .Transform(New Point(0, 0))
            Dim gridCenterX As Double = _
                  gridPos.X + (itemGrid.ActualWidth / 2)

            ' Only check items whose centre is at or below the vertical centre.
            If gridPos.Y + itemGrid.ActualHeight / 2 < centreY Then
                Continue For
            End If

            Dim distance As Double = Math.Abs(gridCenterX - centreX)
            ' The strict comparison keeps the earliest Grid in visual-tree order when two are
            ' tied.
            If distance < minDistance Then
                minDistance = distance
                centreItem = itemGrid.DataContext
            End If
        Next

        ' If every Grid was skipped, CentreItem is set to Nothing.
        SetCentreItem(carousel, centreItem)
    End Sub
End Class
