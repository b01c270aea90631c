' Provides a base window for in-process drag and drop between registered grids, list boxes and
' content controls, plus a close guard and a key toggle for showing IDs. Registered elements
' report mouse presses into DragStartPoint. Once a move passes the system drag threshold,
' StartDragInProcAdorner records DragStartControl, puts a floating adorner over the window content
' and runs a blocking DoDragDrop. While that runs, the DragScope handlers move the adorner and
' cancel the drag if the pointer leaves the content. ProcessDrop, reached through Window_Drop,
' reads the payload, resolves the destination data context and passes a DropDetail to the source
' view model's drop command. It then clears the start state.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports System.Windows.Input
Imports System.Windows.Media
Imports Tortenix.Core.ViewModels
Imports Infragistics.Windows.DataPresenter

Public Class WindowBase
    Inherits Window
    Implements IConsoleView

#Region "DragAndDrop"
    ''' <summary>
    ''' Window-relative position of the last left press. The point (0,0) means no press is pending,
    ''' and the move handler requires both coordinates to be nonzero.
    ''' </summary>
    Private DragStartPoint As Point
    ''' <summary>
    ''' True only while DoDragDrop runs, so that mouse moves during a drag cannot start a nested
    ''' one.
    ''' </summary>
    Private IsDragging As Boolean = False
    Private Adorner As DragAdorner = Nothing
    Private Layer As AdornerLayer
    ''' <summary>
    ''' The window's content element. The adorner is drawn in its adorner layer, and the drag
    ''' handlers are attached to it for the length of one drag.
    ''' </summary>
    Private DragScope As FrameworkElement
    ''' <summary>
    ''' Set by DragScope_DragLeave when the pointer exits the content bounds, and read by
    ''' DragScope_QueryContinueDrag to cancel the drag.
    ''' </summary>
    Private DragHasLeftScope As Boolean = False
    ''' <summary>
    ''' Elements that currently have the drag handlers attached; it guards against subscribing
    ''' twice. The list is created only outside design mode.
    ''' </summary>
    Private DropAndDragElements As List(Of UIElement)

    ''' <summary>
    ''' Source control of the current drag. It stays set after DoDragDrop returns so ProcessDrop can
    ''' read its DataContext, and ProcessDrop clears it.
    ''' </summary>
    Public DragStartControl As Control
#End Region

#Region "Import DLL"
    Private Const SM_CMONITORS As Integer = 80

#End Region


    Public Sub New()

        MyBase.New()

        If Bootstrapper.IsDesignMode = False Then
            DropAndDragElements = New List(Of UIElement)
            Me.AllowDrop = False
        End If

        Me.ShowInTaskbar = True
        ' On two specific machine names with multi-screen enabled, the window opens normal-sized
        ' at a fixed position with a negative Left, which puts it left of the primary screen's
        ' origin.
        If Environment.MachineName = "DEVPC850" Or Environment.MachineName = "DEVPC840" Then
            If Bootstrapper.MultiScreen <> MultiSceenOptions.None Then
                Me.WindowState = WindowState.Normal
                Me.WindowStartupLocation = WindowStartupLocation.Manual
                Me.Left = -1700
                Me.Top = 200
            End If
        End If

    End Sub

    Private Sub WindowBase_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

    End Sub

    Private Sub DisplayWindow_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' The interface is matched by its name string. The async check is waited on synchronously
        ' through Result, and a True result cancels the close.
        If Me.DataContext IsNot Nothing AndAlso Me.DataContext.GetType.GetInterface("IUpdateableBaseViewModel") IsNot Nothing Then
            If CType(Me.DataContext, IUpdateableBaseViewModel).UpdateRequiredAsync.Result = True Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub UserControlBaseView_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.KeyDown
        If Keyboard.IsKeyDown(Key.LeftCtrl) AndAlso Keyboard.IsKeyDown(Key.LeftShift) AndAlso e.Key = Key.I Then
            Bootstrapper.InShowIDsMode = Not Bootstrapper.InShowIDsMode
            e.Handled = True
        End If
    End Sub


#Region "Drag & Drop"
    ''' <summary>
    ''' Attaching the three preview mouse handlers is what makes an element a drag source. The
    ''' Contains check prevents adding the handlers twice.
    ''' </summary>
    Public Sub AddDropDragElement(UIElement As UIElement)
        If DropAndDragElements.Contains(UIElement) = False Then
            AddHandler UIElement.PreviewMouseMove, AddressOf Drag_PreviewMouseMove
            AddHandler UIElement.PreviewMouseLeftButtonDown, AddressOf Drag_PreviewMouseLeftButtonDown
            AddHandler UIElement.PreviewMouseLeftButtonUp, AddressOf Drag_MouseLeftButtonUp
            DropAndDragElements.Add(UIElement)
        End If
    End Sub
    ''' <summary>
    ''' Detaches exactly the handlers added by AddDropDragElement, and only for elements that were
    ''' registered.
    ''' </summary>
    Public Sub RemoveDropDragElement(UIElement As UIElement)
        If DropAndDragElements.Contains(UIElement) Then
            RemoveHandler UIElement.PreviewMouseMove, AddressOf Drag_PreviewMouseMove
            RemoveHandler UIElement.PreviewMouseLeftButtonDown, AddressOf Drag_PreviewMouseLeftButtonDown
            RemoveHandler UIElement.PreviewMouseLeftButtonUp, AddressOf Drag_MouseLeftButtonUp
            DropAndDragElements.Remove(UIElement)
        End If
    End Sub
    Protected Friend Sub Drag_PreviewMouseMove(sender As Object, e As MouseEventArgs)

        'Creating the prototype of the item to be dragged.
        Dim diff As Point
        ' A drag starts only if the left button is held, no drag is running and a press was
        ' recorded, meaning DragStartPoint is not the (0,0) sentinel.
        If e.LeftButton = MouseButtonState.Pressed AndAlso Not IsDragging AndAlso DragStartPoint.X <> 0 AndAlso DragStartPoint.Y <> 0 Then
            diff = e.GetPosition(Nothing)
            ' Example: a press at (100,50) and a move to (110,50) give an X distance of 10, which
            ' starts a drag if that exceeds the system's minimum horizontal drag distance.
            If Math.Abs(diff.X - DragStartPoint.X) > SystemParameters.MinimumHorizontalDragDistance OrElse Math.Abs(diff.Y - DragStartPoint.Y) > SystemParameters.MinimumVerticalDragDistance Then
                If TypeOf sender Is XamDataGrid Then
                    Dim XamDataGridIsMultiSelect As Boolean = False
                    Dim grid = CType(sender, XamDataGrid)
                    ' The grid counts as multi-select when its DataContext implements an interface
                    ' named IListBaseViewCollection. ShowSelectCheckBox and VmFilteredList below
                    ' are resolved by late binding at runtime.
                    If DirectCast(CType(grid, FrameworkElement).DataContext, Object).GetType.GetInterface("IListBaseViewCollection") IsNot Nothing Then XamDataGridIsMultiSelect = True
                    Dim NoOfItems As Integer = 0
                    ' When checkboxes are shown, the checked rows are counted. For example, three
                    ' checked rows pass 3 and the adorner reads "Moving 3 items", while zero
                    ' checked rows start no drag. Without checkboxes, the active record counts as
                    ' one item.
                    If XamDataGridIsMultiSelect AndAlso CType(grid, FrameworkElement).DataContext.ShowSelectCheckBox Then
                        ' check if multple have been selected
                        For Each dr In CType(grid, FrameworkElement).DataContext.VmFilteredList
                            If dr.IsSelected Then NoOfItems += 1
                        Next

                    Else
                        NoOfItems = 1

                    End If
                    If NoOfItems > 0 Then
                        StartDragInProcAdorner(sender, e, NoOfItems)
                    End If

                ElseIf TypeOf sender Is ListBox Then
                    ' List boxes and content controls always drag a single item.
                    StartDragInProcAdorner(sender, e, 1)
                ElseIf TypeOf sender Is ContentControl Then
                    StartDragInProcAdorner(sender, e, 1)
                Else
                    ' Any other sender type stops with an exception instead of dragging.
                    Throw New NotSupportedException("Drag only supports XamlDataGrid and ListBox")
                End If
            End If
        End If
    End Sub

    Protected Friend Sub Drag_PreviewMouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs)
        ' Taken relative to the window (GetPosition(Nothing)) so it is comparable with the
        ' positions in Drag_PreviewMouseMove.
        DragStartPoint = e.GetPosition(Nothing)
    End Sub

    Protected Friend Sub Drag_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs)
        ' Restores the sentinel, so a later move without a new press cannot start a drag.
        DragStartPoint = New Point(0, 0)
    End Sub


    ''' <summary>
    ''' Each branch follows the same order: attach the scope handlers, create the adorner hidden,
    ''' set the drag flags, run the blocking DoDragDrop, then remove the adorner and handlers. The
    ''' Catch repeats that cleanup so a failure leaves no handler, adorner or IsDragging flag
    ''' behind.
    ''' </summary>
    Private Sub StartDragInProcAdorner(sender As Object, e As MouseEventArgs, NoOfItems As Integer)
        DragStartControl = CType(sender, Control)
        DragScope = TryCast(Me.Content, FrameworkElement)

        If TypeOf sender Is XamDataGrid Then
            Try

                Dim grid = CType(sender, XamDataGrid)
                ' Without an active record nothing is dragged and no handlers are attached.
                If grid.ActiveRecord Is Nothing = False Then
                    AddHandler CType(DragScope, UIElement).PreviewDragOver, AddressOf DragScope_DragOver
                    AddHandler CType(DragScope, UIElement).DragLeave, AddressOf DragScope_DragLeave
                    AddHandler CType(DragScope, UIElement).QueryContinueDrag, AddressOf DragScope_QueryContinueDrag

                    Dim XamDataGridIsMultiSelect As Boolean = False
                    If DirectCast(CType(grid, FrameworkElement).DataContext, Object).GetType.GetInterface("IListBaseViewCollection") IsNot Nothing Then XamDataGridIsMultiSelect = True

                    Dim record As DataRecordPresenter = Nothing
                    ' The active record's presenter is used both as the single-row adorner content
                    ' and as the drag payload. The payload's data format is its own type, which
                    ' ProcessDrop looks up.
                    record = TryCast(RecordPresenter.FromRecord(grid.ActiveRecord), DataRecordPresenter)

                    If XamDataGridIsMultiSelect AndAlso CType(grid, FrameworkElement).DataContext.ShowSelectCheckBox Then


                        ' Multi-select with checkboxes shows a text adorner with the item count
                        ' instead of the row visual.
                        Adorner = New DragAdorner(DragScope, "Moving " & NoOfItems & " items", 0.75)


                    Else

                        Adorner = New DragAdorner(DragScope, record, 0.75)
                    End If
                    Layer = AdornerLayer.GetAdornerLayer(DragScope)
                    Layer.Add(Adorner)
                    ' The adorner stays hidden until the first DragOver positions it, so it does
                    ' not appear at the scope origin.
                    Adorner.Visibility = Visibility.Hidden
                    IsDragging = True
                    ' Reset for each drag, so a cancel from the previous drag does not carry over.
                    DragHasLeftScope = False

                    Dim dragData As New DataObject(record)
                    ' DoDragDrop returns only after the drop or cancel, so the lines that follow
                    ' run after drop handling has finished.
                    DragDrop.DoDragDrop(DragScope, dragData, DragDropEffects.Move)

                    AdornerLayer.GetAdornerLayer(DragScope).Remove(Adorner)
                    Adorner = Nothing


                    RemoveHandler CType(DragScope, UIElement).PreviewDragOver, AddressOf DragScope_DragOver
                    RemoveHandler CType(DragScope, UIElement).DragLeave, AddressOf DragScope_DragLeave
                    RemoveHandler CType(DragScope, UIElement).QueryContinueDrag, AddressOf DragScope_QueryContinueDrag
                    IsDragging = False
                End If
            Catch ex As Exception
                If Adorner IsNot Nothing Then AdornerLayer.GetAdornerLayer(DragScope).Remove(Adorner)
                Adorner = Nothing
                RemoveHandler CType(DragScope, UIElement).PreviewDragOver, AddressOf DragScope_DragOver
                RemoveHandler CType(DragScope, UIElement).DragLeave, AddressOf DragScope_DragLeave
                RemoveHandler CType(DragScope, UIElement).QueryContinueDrag, AddressOf DragScope_QueryContinueDrag
                IsDragging = False
            End Try
        ElseIf TypeOf sender Is ListBox Then
            Try

                Dim listbox = CType(sender, ListBox)
                ' Only the selected item is dragged, and it must implement IDragAndDropViewModel
                ' to supply the adorner text.
                If listbox.SelectedItem IsNot Nothing Then
                    AddHandler CType(DragScope, UIElement).PreviewDragOver, AddressOf DragScope_DragOver
                    AddHandler CType(DragScope, UIElement).DragLeave, AddressOf DragScope_DragLeave
                    AddHandler CType(DragScope, UIElement).QueryContinueDrag, AddressOf DragScope_QueryContinueDrag


                    'ListBoxItem
                    Adorner = New DragAdorner(DragScope, CType(listbox.SelectedItem, IDragAndDropViewModel).DropItemDescription, 0.75)
                    Layer = AdornerLayer.GetAdornerLayer(DragScope)
                    Layer.Add(Adorner)
                    Adorner.Visibility = Visibility.Hidden
                    IsDragging = True
                    DragHasLeftScope = False

                    ' The item is stored under the BaseViewModel type as its format, which is the
                    ' key ProcessDrop reads for non-grid sources.
                    Dim dragData As New DataObject(GetType(BaseViewModel), listbox.SelectedItem)
                    DragDrop.DoDragDrop(DragScope, dragData, DragDropEffects.Move)

                    AdornerLayer.GetAdornerLayer(DragScope).Remove(Adorner)
                    Adorner = Nothing


                    RemoveHandler CType(DragScope, UIElement).PreviewDragOver, AddressOf DragScope_DragOver
                    RemoveHandler CType(DragScope, UIElement).DragLeave, AddressOf DragScope_DragLeave
                    RemoveHandler CType(DragScope, UIElement).QueryContinueDrag, AddressOf DragScope_QueryContinueDrag
                    IsDragging = False
                End If
            Catch ex As Exception
                If Adorner IsNot Nothing Then AdornerLayer.GetAdornerLayer(DragScope).Remove(Adorner)
                Adorner = Nothing
                RemoveHandler CType(DragScope, UIElement).PreviewDragOver, AddressOf DragScope_DragOver
                RemoveHandler CType(DragScope, UIElement).DragLeave, AddressOf DragScope_DragLeave
                RemoveHandler CType(DragScope, UIElement).QueryContinueDrag, AddressOf DragScope_QueryContinueDrag
                IsDragging = False
            End Try
        ElseIf TypeOf sender Is ContentControl Then
            Try

                Dim cc = CType(sender, ContentControl)
                'ContentControlItem
                AddHandler DragScope.PreviewDragOver, AddressOf DragScope_DragOver
                AddHandler DragScope.DragLeave, AddressOf DragScope_DragLeave
                AddHandler DragScope.QueryContinueDrag, AddressOf DragScope_QueryContinueDrag
                ' A string DataContext is used directly as the adorner text; any other value must
                ' implement IDragAndDropViewModel. This branch checks no selection first, so the
                ' drag always starts.
                If TypeOf cc.DataContext Is String Then
                    Adorner = New DragAdorner(DragScope, CStr(cc.DataContext), 0.75)
                Else
                    Adorner = New DragAdorner(DragScope, CType(cc.DataContext, IDragAndDropViewModel).DropItemDescription, 0.75)
                End If
                Layer = AdornerLayer.GetAdornerLayer(DragScope)
                Layer.Add(Adorner)
                Adorner.Visibility = Visibility.Hidden
                IsDragging = True
                DragHasLeftScope = False

                Dim dragData As New DataObject(GetType(BaseViewModel), cc.DataContext)
                DragDrop.DoDragDrop(DragScope, dragData, DragDropEffects.Move)

                AdornerLayer.GetAdornerLayer(DragScope).Remove(Adorner)
                Adorner = Nothing
                RemoveHandler DragScope.PreviewDragOver, AddressOf DragScope_DragOver
                RemoveHandler DragScope.DragLeave, AddressOf DragScope_DragLeave
                RemoveHandler DragScope.QueryContinueDrag, AddressOf DragScope_QueryContinueDrag

                IsDragging = False

            Catch ex As Exception
                If Adorner IsNot Nothing Then AdornerLayer.GetAdornerLayer(DragScope).Remove(Adorner)
                Adorner = Nothing
                RemoveHandler DragScope.PreviewDragOver, AddressOf DragScope_DragOver
                RemoveHandler DragScope.DragLeave, AddressOf DragScope_DragLeave
                RemoveHandler DragScope.QueryContinueDrag, AddressOf DragScope_QueryContinueDrag
                IsDragging = False
            End Try
        End If
    End Sub

    Private Sub DragScope_QueryContinueDrag(sender As Object, e As System.Windows.QueryContinueDragEventArgs)
        ' Once the pointer has left the content, the drag is cancelled; otherwise the default
        ' continuation applies.
        If (DragHasLeftScope) Then
            e.Action = DragAction.Cancel
            e.Handled = True
        End If
    End Sub
    Private Sub DragScope_DragLeave(sender As Object, e As System.Windows.DragEventArgs)

        ' DragLeave bubbles up from child elements. Only events raised on the scope itself, at a
        ' position outside its content bounds, count as leaving.
        If e.OriginalSource Is DragScope Then

            Dim p As Point = e.GetPosition(DragScope)
            If Not VisualTreeHelper.GetContentBounds(DragScope).Contains(p) Then
                DragHasLeftScope = True
                e.Handled = True
            End If

        End If
    End Sub
    Public Sub DragScope_DragOver(ByVal sender As Object, ByVal args As DragEventArgs)

        ' The adorner follows the pointer within the scope and becomes visible on the first
        ' DragOver.
        If Adorner IsNot Nothing Then
            Adorner.LeftOffset = args.GetPosition(DragScope).X
            Adorner.TopOffset = args.GetPosition(DragScope).Y
            Adorner.Visibility = Visibility.Visible
        End If
        ' Marking the event handled with all effects lets the drag be accepted anywhere over the
        ' scope.
        args.Effects = DragDropEffects.All
        args.Handled = True
    End Sub


    Public Sub Window_Drop(sender As Object, e As DragEventArgs)
        ProcessDrop(sender, e)
    End Sub
    Public Sub ProcessDrop(sender As Object, e As DragEventArgs)

        ' Without a recorded source control, for example a drop coming from outside this window,
        ' nothing happens.
        If DragStartControl Is Nothing = False Then

            Dim dropData As Object = Nothing
            Dim vm As IDragAndDropCollectionViewModel = Nothing
            ' First case: the source's DataContext is itself the collection view model. The
            ' payload is either the grid record's DataItem or the item stored under the
            ' BaseViewModel format.
            If GetType(IDragAndDropCollectionViewModel).IsAssignableFrom(DragStartControl.DataContext.GetType) Then
                vm = DirectCast(DragStartControl.DataContext, IDragAndDropCollectionViewModel)

                'Try getting the Drag  from the DataGrid
                Dim drs As Infragistics.Windows.DataPresenter.DataRecordPresenter = TryCast(e.Data.GetData(GetType(Infragistics.Windows.DataPresenter.DataRecordPresenter)), Infragistics.Windows.DataPresenter.DataRecordPresenter)

                If drs Is Nothing = False Then
                    dropData = TryCast(CType(drs, Infragistics.Windows.DataPresenter.RecordPresenter).Record, Infragistics.Windows.DataPresenter.DataRecord).DataItem
                Else ' Try to get list box Drag
                    dropData = e.Data.GetData(GetType(BaseViewModel))
                End If
            ElseIf GetType(IListModifyItemBaseViewModel).IsAssignableFrom(DragStartControl.DataContext.GetType) Then

                ' Second case: the source's DataContext is an item view model, and its late-bound
                ' ParentCollection supplies the collection. If neither case matches, vm stays
                ' Nothing and no command runs.
                vm = DirectCast(DragStartControl.DataContext.ParentCollection, IDragAndDropCollectionViewModel)
                dropData = e.Data.GetData(GetType(BaseViewModel))

            End If

            If vm Is Nothing = False Then


                ' The destination starts as the data context of the element under the drop, read
                ' through late binding.
                Dim DestinationDataContext As Object = e.OriginalSource.DataContext

                ' When the drop lands on a TextBlock, the code climbs to the Parent of its parent
                ' and uses that element's DataContext when that parent exists.
                If e.OriginalSource.GetType Is GetType(TextBlock) Then
                    Dim ContentControl As Object = CType(WPFHelper.GetParent(e.OriginalSource), FrameworkElement).Parent
                    If ContentControl Is Nothing = False Then
                        DestinationDataContext = ContentControl.DataContext
                    End If
                End If

                ' Grid records unwrap to their DataItem and field layouts to their DataContext, so
                ' the command receives the underlying object.
                If DestinationDataContext.GetType Is GetType(DataRecord) Then
                    DestinationDataContext = DestinationDataContext.DataItem
                ElseIf DestinationDataContext.GetType Is GetType(FieldLayout) Then
                    DestinationDataContext = DestinationDataContext.DataContext
                End If

                ' SourceName comes from the drag source and DestinationName from the late-bound
                ' Name of the element that raised the drop.
                Dim dd As New DropDetail With {.DropData = dropData, .SourceName = DragStartControl.Name, .DestinationName = sender.Name, .DestinationDataContext = DestinationDataContext}
                ' The command runs only when its CanExecute accepts this DropDetail.
                If vm.DropCommandCommand.CanExecute(dd) Then vm.DropCommandCommand.Execute(dd)
            End If
            'Finally, reset the mouse DragStartPoint and set the DragStartControl reference to Nothing
            DragStartPoint = New Point(0, 0)
            ' The reset runs whether or not a command ran, so the next drag needs a fresh press.
            DragStartControl = Nothing

        End If

    End Sub
#End Region

End Class
