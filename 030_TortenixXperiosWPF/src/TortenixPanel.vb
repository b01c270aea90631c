' Lays out TortenixPanelItem children in one centred horizontal row inside a clipping canvas, and
' hides or restores items as the available width changes. Items reach rootStackPanel through
' AddChild, directly or through ItemsSource, or through XAML content, which goes into
' NotifiableChildren, built with this panel as its INotifiableParent, whose AddChildElement
' accepts only TortenixPanelItem. A resize of the panel, or an item's Enabled change through that
' item's one-shot LayoutUpdated handler, runs UpdatePanelLayout, which shows or collapses items
' according to their Enabled mode and widths. After each adjustment FindSelectedIndex sets
' SelectedIndex to the first visible item that follows a hidden one.
Imports System.ComponentModel
Imports System.Dynamic
Imports System.Windows
Imports System.Windows.Controls
Imports System.Collections.ObjectModel
Imports Infragistics.Windows.Controls

''' <summary>
''' Represents a custom panel control that arranges its children horizontally in a StackPanel.
''' </summary>
<System.Windows.Markup.ContentProperty("NotifiableChildren")>
Public Class TortenixPanel
    Inherits Canvas
    Implements INotifiableParent

    ''' <summary>
    ''' Holds rootStackPanel in its single star row; it is sized to the panel explicitly in
    ''' OnPanelResize because a Canvas does not stretch its children.
    ''' </summary>
    Private rootGrid As Grid
    ''' <summary>
    ''' The layout methods cast every child to TortenixPanelItem, so any other element added here
    ''' from outside would make those casts fail.
    ''' </summary>
    Public rootStackPanel As StackPanel
    ''' <summary>
    ''' Target of the ContentProperty, so elements written as XAML content are collected here.
    ''' </summary>
    Private m_NotifiableChildren As NotifiableUIElementCollection

    ''' <summary>
    ''' Defaults to 0 and is written by FindSelectedIndex after each layout adjustment.
    ''' </summary>
    Public Shared ReadOnly SelectedIndexProperty As DependencyProperty =
        DependencyProperty.Register(
            "SelectedIndex",
            GetType(Integer),
            GetType(TortenixPanel),
            New FrameworkPropertyMetadata(0, AddressOf OnSelectedIndexChanged))

    Public Property SelectedIndex As Integer
        Get
            Return GetValue(SelectedIndexProperty)
        End Get
        Set(value As Integer)
            SetValue(SelectedIndexProperty, value)
        End Set
    End Property

    Private Shared Sub OnSelectedIndexChanged(
        ByVal d As DependencyObject,
        ByVal e As DependencyPropertyChangedEventArgs)
        Dim ctl = CType(d, TortenixPanel)
        ctl.OnSelectedIndexChanged(CInt(e.OldValue), CInt(ctl.SelectedIndex))
    End Sub

    ''' <summary>
    ''' Empty hook for derived classes; a dependency property callback runs only when the value
    ''' actually changes, so recomputing the same index does not reach it.
    ''' </summary>
    Protected Overridable Sub OnSelectedIndexChanged(oldSelectedIndex As Integer, newSelectedIndex As Integer)

    End Sub

    #Region "ItemsSource Property"
    ''' <summary>
    ''' No default value is supplied, so the property starts as Nothing and the callback first runs
    ''' when a collection is assigned.
    ''' </summary>
    Public Shared ReadOnly ItemsSourceProperty As DependencyProperty =
        DependencyProperty.Register(
            "ItemsSource",
            GetType(ObservableCollection(Of TortenixPanelItem)),
            GetType(TortenixPanel),
            New FrameworkPropertyMetadata(AddressOf OnItemsSourceChanged))

    Public Property ItemsSource As ObservableCollection(Of TortenixPanelItem)
        Get
            Return GetValue(ItemsSourceProperty)
        End Get
        Set(value As ObservableCollection(Of TortenixPanelItem))
            SetValue(ItemsSourceProperty, value)
        End Set
    End Property

    Private Shared Sub OnItemsSourceChanged(
        ByVal d As DependencyObject,
        ByVal e As DependencyPropertyChangedEventArgs)
        Dim ctl = CType(d, TortenixPanel)
        ctl.OnItemsSourceChanged(CType(e.OldValue, ObservableCollection(Of TortenixPanelItem)), ctl.ItemsSource)
    End Sub

    Protected Overridable Sub OnItemsSourceChanged(oldItemsSource As ObservableCollection(Of TortenixPanelItem), newItemsSource As ObservableCollection(Of TortenixPanelItem))
        ' Replaces rather than merges: every stack panel child is removed first, including items
        ' added through XAML content or AddChild.
        ClearItemsSource()
        If newItemsSource IsNot Nothing Then
            ' ToList takes a snapshot, and no CollectionChanged handler is attached, so later
            ' additions or removals in the collection reach the panel only when ItemsSource is
            ' assigned again.
            AddItems(newItemsSource.ToList())
        End If
    End Sub
    #End Region

    Public ReadOnly Property NotifiableChildren As NotifiableUIElementCollection
        Get
            Return m_NotifiableChildren
        End Get
    End Property

    Public Sub New()
        ' Created before anything else so the ContentProperty target exists when XAML content is
        ' applied.
        m_NotifiableChildren = New NotifiableUIElementCollection(Me, Me)
        ' Clips items that extend past the panel, such as the last child, which the overflow loop
        ' in UpdatePanelLayout never collapses.
        Me.ClipToBounds = True

        ' Create a new Grid
        rootGrid = New Grid()
        Dim rowDefinition As New RowDefinition()
        rowDefinition.Height = New GridLength(1, GridUnitType.Star)
        rootGrid.RowDefinitions.Add(rowDefinition)

        ' Set the width and height of the Grid
        rootGrid.Width = Me.ActualWidth
        ' ActualWidth and ActualHeight are still 0 before the first layout pass, so the grid
        ' starts at zero size until OnPanelResize sets it.
        rootGrid.Height = Me.ActualHeight

        ' Set the alignment of the Grid to center
        rootGrid.HorizontalAlignment = Windows.HorizontalAlignment.Center
        rootGrid.VerticalAlignment = Windows.VerticalAlignment.Center

        ' Create the root StackPanel
        rootStackPanel = New StackPanel()
        rootStackPanel.Orientation = Orientation.Horizontal
        rootStackPanel.VerticalAlignment = Windows.VerticalAlignment.Center
        rootStackPanel.HorizontalAlignment = Windows.HorizontalAlignment.Center

        ' Set the root StackPanel as the child of the Grid
        rootGrid.Children.Add(rootStackPanel)
        Grid.SetRow(rootStackPanel, 0)

        ' Add the Grid to the TortenixPanel
        Me.Children.Add(rootGrid)

        'Register Event HAndlers
        AddHandler Me.SizeChanged, AddressOf OnPanelResize
    End Sub

    ''' <summary>
    ''' Adds a TortenixPanelItem to the panel.
    ''' </summary>
    ''' <param name="item">The item to be added.</param>
    Public Function AddChild(item As TortenixPanelItem) As Integer
        ' The parent is set before the item joins the row, so Enabled changes made from here on
        ' schedule a layout update; Initialize has an empty body.
        item.SetParent(Me)
        item.Initialize()
        rootStackPanel.Children.Add(item)
        ' The returned value is the item's position in rootStackPanel, the same index that the
        ' layout methods and SelectedIndex use.
        Return rootStackPanel.Children.Count - 1
    End Function

    ''' <summary>
    ''' Updates the content of a TortenixPanelItem in the panel.
    ''' </summary>
    ''' <param name="item">The TortenixPanelItem to update.</param>
    Friend Sub UpdateTortenixPanelItemContent(ByVal item As TortenixPanelItem)
        ' Unlike AddChild, this does not call SetParent, so the item keeps whatever parent
        ' reference it already had.
        If rootStackPanel IsNot Nothing Then
            ' This adds the item itself, and only when the item is not already a child.
            If Not rootStackPanel.Children.Contains(item) Then
                rootStackPanel.Children.Add(item)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds a list of TortenixPanelItems to the panel.
    ''' </summary>
    ''' <param name="items">The list of items to be added.</param>
    Public Sub AddItems(items As List(Of TortenixPanelItem))
        ' A Nothing list is ignored; items are appended in list order.
        If items IsNot Nothing Then
            For Each item In items
                Me.AddChild(item)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Handles the SizeChanged event of the panel.
    ''' </summary>
    ''' <param name="sender">The object that triggered the event.</param>
    ''' <param name="e">The event arguments.</param>
    Private Sub OnPanelResize(sender As Object, e As SizeChangedEventArgs)
        If rootGrid IsNot Nothing Then
            rootGrid.Width = Me.ActualWidth
            rootGrid.Height = Me.ActualHeight

            ' Unhooked while UpdatePanelLayout runs so this handler cannot run again during the
            ' update, then reattached.
            RemoveHandler Me.SizeChanged, AddressOf OnPanelResize
            UpdatePanelLayout()
            AddHandler Me.SizeChanged, AddressOf OnPanelResize
        End If
    End Sub

    ''' <summary>
    ''' Updates the layout of the panel.
    ''' </summary>
    Public Sub UpdatePanelLayout()
        ' Counts only children whose Visibility is Visible, using ActualWidth from the last
        ' completed layout pass.
        Dim currentWidth As Integer = TotalWidth()

        If currentWidth < Me.ActualWidth Then
            ' The panel needs to grow, bring back children that were previously removed.
            For i As Integer = rootStackPanel.Children.Count - 1 To 0 Step -1
                Dim item As TortenixPanelItem = rootStackPanel.Children.Item(i)
                If item.Enabled = TortenixCoreEnums.PanelItemEnabledEnum.EnableOnRemoval AndAlso Not item.Visibility = Visibility.Visible Then
                    item.Visibility = Visibility.Visible
                    UpdatePanelLayout()
                    Exit Sub
                End If
            Next

            ' Second pass tries a single collapsed item from the right. The item is shown,
            ' measured at unlimited size to get its natural width, and kept only if it fits. Any
            ' non-visible EnableOnRemoval item was already handled above, so only EnableOnResize
            ' items get here. Example: ActualWidth 500 and currentWidth 400; a desired width of 80
            ' gives 480, so the item stays and the call ends; a desired width of 120 gives 520, so
            ' it is collapsed again and the scan stops.
            For i As Integer = rootStackPanel.Children.Count - 1 To 0 Step -1
                Dim item As TortenixPanelItem = rootStackPanel.Children.Item(i)
                If (item.Enabled = TortenixCoreEnums.PanelItemEnabledEnum.EnableOnRemoval Or item.Enabled = TortenixCoreEnums.PanelItemEnabledEnum.EnableOnResize) AndAlso item.Visibility = Visibility.Collapsed Then
                    item.Visibility = Visibility.Visible
                    item.Measure(New Size(Double.PositiveInfinity, Double.PositiveInfinity))
                    If currentWidth + item.DesiredSize.Width > Me.ActualWidth Then
                        item.Visibility = Visibility.Collapsed
                        Exit For
                    Else
                        Me.FindSelectedIndex()
                        Exit Sub
                    End If
                End If
            Next
        End If

        ' EnabledWidth also counts hidden items at their recorded widths, so this can collapse an
        ' item even when the visible row fits. One visible EnableOnResize item is collapsed per
        ' call, scanning from the right; index 0 is never collapsed.
        If EnabledWidth() >= Me.ActualWidth Then
            ' The panel needs to shrink, hide children that can be removed on resize.
            For i As Integer = rootStackPanel.Children.Count - 1 To 1 Step -1
                Dim item As TortenixPanelItem = rootStackPanel.Children.Item(i)
                If item.Enabled = TortenixCoreEnums.PanelItemEnabledEnum.EnableOnResize AndAlso item.Visibility = Visibility.Visible Then
                    item.Visibility = Visibility.Collapsed
                    Me.FindSelectedIndex()
                    Exit Sub
                End If
            Next
        End If


        Dim visibleChildren As Integer = 0

        For Each item As TortenixPanelItem In rootStackPanel.Children
            If item.Visibility = Visibility.Visible Then
                visibleChildren += 1
            End If
        Next

        ' The visible count is taken once. Then, whatever their Enabled mode, children are
        ' collapsed from the left until the visible widths fit. The last child is never collapsed,
        ' and reaching it ends the loop. Example: visible widths 200, 150 and 100 in a panel 300
        ' wide total 450, so index 0 is collapsed; 250 then fits, and SelectedIndex becomes 1.
        If visibleChildren > 1 Then
            While TotalWidth() > Me.ActualWidth
                For j As Integer = 0 To rootStackPanel.Children.Count - 1
                    If j = rootStackPanel.Children.Count - 1 Then
                        Exit While
                    End If

                    If rootStackPanel.Children.Item(j).Visibility <> Visibility.Collapsed Then
                        rootStackPanel.Children.Item(j).Visibility = Visibility.Collapsed
                        Exit For
                    End If
                Next
            End While
        End If
        Me.FindSelectedIndex()
        Return
    End Sub
    ''' <summary>
    ''' Sums the width that each item other than EnabledOnStartup items would take when shown:
    ''' ActualWidth if visible, otherwise the item's recorded EnabledWidth, which is 0 if never
    ''' recorded. Example: a visible item 200 wide plus a collapsed one recorded at 150 gives 350.
    ''' </summary>
    Private Function EnabledWidth() As Integer
        Dim totalWidth As Integer = 0
        For childIndex As Integer = 0 To rootStackPanel.Children.Count - 1
            Dim child As TortenixPanelItem = rootStackPanel.Children.Item(childIndex)
            If Not child.Enabled = TortenixCoreEnums.PanelItemEnabledEnum.EnabledOnStartup Then
                If child.Visibility = Visibility.Visible Then
                    totalWidth += child.ActualWidth
                Else
                    totalWidth += child.EnabledWidth
                End If
            End If
        Next
        Return totalWidth
    End Function

    Private Function TotalWidth() As Integer
        Dim visibleWidth As Integer = 0
        For childIndex As Integer = 0 To rootStackPanel.Children.Count - 1
            If rootStackPanel.Children.Item(childIndex).Visibility = Visibility.Visible Then
                Dim child As TortenixPanelItem = rootStackPanel.Children.Item(childIndex)
                ' Adding a Double to an Integer converts the sum back to Integer, so fractional
                ' widths are rounded child by child.
                visibleWidth += child.ActualWidth
            End If
        Next
        Return visibleWidth
    End Function

    ''' <summary>
    ''' Finds the first visible child whose left neighbour is not visible, defaulting to 0 when
    ''' there is none, including when all children are visible or there are none. Example:
    ''' Collapsed, Collapsed, Visible, Visible gives 2; Visible, Collapsed, Visible also gives 2.
    ''' </summary>
    Public Sub FindSelectedIndex()
        Dim index As Integer = 0

        For i As Integer = 1 To rootStackPanel.Children.Count - 1
            Dim currentItem As UIElement = rootStackPanel.Children(i)
            Dim previousItem As UIElement = rootStackPanel.Children(i - 1)

            If currentItem.Visibility = Visibility.Visible AndAlso previousItem.Visibility <> Visibility.Visible Then
                index = i
                Exit For
            End If
        Next
        Me.SelectedIndex = index
    End Sub

    ''' <summary>
    ''' Clears all the items from the panel.
    ''' </summary>
    Private Sub ClearItemsSource()

        ' Only the stack panel's children are removed; NotifiableChildren and each removed item's
        ' parent reference are left as they are.
        If rootStackPanel IsNot Nothing Then
            If rootStackPanel.Children.Count <> 0 Then
                rootStackPanel.Children.Clear()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds an element as a child to the TortenixPanel.
    ''' </summary>
    ''' <param name="child">The UIElement to be added.</param>
    Public Function AddChildElement(child As System.Windows.UIElement) As Integer Implements INotifiableParent.AddChildElement
        ' Elements other than TortenixPanelItem are not added, and the call returns -1.
        Dim panelItem = TryCast(child, TortenixPanelItem)
        If panelItem IsNot Nothing Then
            Return AddChild(panelItem)
        Else
            Return -1
        End If
    End Function

End Class
