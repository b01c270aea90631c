' Gives derived windows drag and drop between registered grids, list boxes and content controls,
' passing the dragged view-model item to a drop command on the source control's view model.
' Registering an element attaches three preview mouse handlers. Left-button down records a start
' point, mouse move starts a drag once the system minimum distance is passed, and button up clears
' that state. A drag adds a hidden adorner over the window content, attaches scope handlers that
' move the adorner and cancel the drag once the pointer leaves the content, and runs a blocking
' DoDragDrop during which ProcessDrop builds a DropDetail for the command. The window also cancels
' closing while its view model reports a pending update, and handles two left Ctrl+Shift
' shortcuts.
Imports System.ComponentModel
Imports System.Text
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Documents
Imports Infragistics.Windows.DataPresenter
Imports Tortenix.Xperios.ViewModels
Public Class WindowBase
    Inherits Window
    Implements IConsoleView

#Region "Drag and Drop"
    ''' <summary>
    ''' Position relative to the pressed element at left-button down, in the same coordinates mouse
    ''' move later measures against.
    ''' </summary>
    Private DragStartPoint As Point
    ''' <summary>
    ''' True only between a left-button down and up on a registered element, so a press that began
    ''' elsewhere never turns into a drag.
    ''' </summary>
    Private DragStartPointSet As Boolean
    ''' <summary>
    ''' True while DoDragDrop runs. It stops mouse move from starting a second drag, and ProcessDrop
    ''' ignores drops while it is False.
    ''' </summary>
    Private IsDragging As Boolean = False
    Private Adorner As DragAdorner = Nothing
    Private Layer As AdornerLayer
    ''' <summary>
    ''' The window's Content. It hosts the adorner layer, is the drag source passed to DoDragDrop,
    ''' and carries the scope handlers only for the length of one drag.
    ''' </summary>
    Private DragScope As FrameworkElement
    ''' <summary>
    ''' Set by DragLeave when the pointer leaves the content bounds. QueryContinueDrag then cancels
    ''' the drag. It is reset before each drag.
    ''' </summary>
    Private DragHasLeftScope As Boolean = False
#End Region

    ''' <summary>
    ''' Elements that currently have the drag handlers attached, used to avoid attaching them twice.
    ''' It stays Nothing in design mode.
    ''' </summary>
    Protected ReadOnly DropAndDragElements As List(Of UIElement)
    Private Const SM_CMONITORS As Integer = 80
#Region "Constructor"
    Public Sub New()

        If Not Bootstrapper.IsDesignMode Then
            DropAndDragElements = New List(Of UIElement)
            AllowDrop = False
        End If
        ShowInTaskbar = True
    End Sub

    Private Sub WindowBase_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded


    End Sub

    Private Sub DisplayWindow_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        'We want to prevent the window closing if a view has open edits...

        'Check to see if the datacontext has an associated NSView which can be called upon.
        If Me.DataContext IsNot Nothing AndAlso DirectCast(Me.DataContext, Object).GetType.GetInterface("IUpdateableBaseViewModel") IsNot Nothing Then
            ' Waits synchronously for the view model's answer. True means there are unsaved edits,
            ' so closing is cancelled and the view stays usable.
            If DirectCast(Me.DataContext, IUpdateableViewModel).UpdateRequiredAsync().Result Then
                'We have a dirty ViewModel and need to handle the update operation on window closing so that
                'the View is still OK for when we return.
                e.Cancel = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Only the left-hand Ctrl and Shift keys are tested, so the right-hand modifiers do not
    ''' trigger either shortcut.
    ''' </summary>
    Private Sub UserControlBaseView_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If Keyboard.IsKeyDown(Key.LeftCtrl) AndAlso Keyboard.IsKeyDown(Key.LeftShift) Then
            If e.Key = Key.I Then
                Bootstrapper.InShowIDsMode = Not Bootstrapper.InShowIDsMode
                e.Handled = True
            End If
            If e.Key = Key.R Then
                Dim ResText As New StringBuilder
                ' Each missing translation is written as a resx data entry, with & written as
                ' &amp; in the value.
                For Each item As KeyValuePair(Of String, String) In TortenixLanguage.MissingResources
                    ' SecurityElement.Escape also escapes <, >, quotes and apostrophes in the key,
                    ' so a key "A&B" becomes name="A&amp;B".
                    ResText.AppendLine(String.Format("  <data name=""{0}"" xml:space=""preserve"">", System.Security.SecurityElement.Escape(item.Key)))
                    ResText.AppendLine(String.Format("     <value>{0}</value>", System.Security.SecurityElement.Escape(item.Value)))
                    ResText.AppendLine("  </data>")
                Next
                ' The list is cleared only after the clipboard is set. Each press therefore copies
                ' only the translations found missing since the previous copy.
                Clipboard.SetText(ResText.ToString)
                TortenixLanguage.MissingResources.Clear()
                e.Handled = True
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Registering the same element again does nothing, so it never receives duplicate handlers.
    ''' Preview events are used so the handlers see the mouse before child controls such as grid
    ''' cells handle it.
    ''' </summary>
    Public Sub AddDropDragElement(UIElement As UIElement)
        If Not DropAndDragElements.Contains(UIElement) Then
            AddHandler UIElement.PreviewMouseMove, AddressOf Drag_PreviewMouseMove
            AddHandler UIElement.PreviewMouseLeftButtonDown, AddressOf Drag_PreviewMouseLeftButtonDown
            AddHandler UIElement.PreviewMouseLeftButtonUp, AddressOf Drag_MouseLeftButtonUp
            DropAndDragElements.Add(UIElement)
        End If
    End Sub

    ''' <summary>
    ''' Removes exactly the delegates AddDropDragElement attached. Removing an element that was
    ''' never registered does nothing.
    ''' </summary>
    Public Sub RemoveDropDragElement(UIElement As UIElement)
        If DropAndDragElements.Contains(UIElement) Then
            RemoveHandler UIElement.PreviewMouseMove, AddressOf Drag_PreviewMouseMove
            RemoveHandler UIElement.PreviewMouseLeftButtonDown, AddressOf Drag_PreviewMouseLeftButtonDown
            RemoveHandler UIElement.PreviewMouseLeftButtonUp, AddressOf Drag_MouseLeftButtonUp
            DropAndDragElements.Remove(UIElement)
        End If
    End Sub


    ''' <summary>
    ''' A drag starts only when the left button is down, a press was recorded, no drag is running,
    ''' and movement along either axis reaches the system minimum. With a minimum of 4, moving from
    ''' x=10 to x=14 starts a drag, but moving to x=13 does not.
    ''' </summary>
    Protected Friend Sub Drag_PreviewMouseMove(sender As Object, e As MouseEventArgs)

        If e.LeftButton = MouseButtonState.Pressed AndAlso DragStartPointSet AndAlso Not IsDragging Then
            Dim position As Point = e.GetPosition(sender)
            Dim horizontal As Boolean = Math.Abs(position.X - DragStartPoint.X) >= SystemParameters.MinimumHorizontalDragDistance
            Dim vertical As Boolean = Math.Abs(position.Y - DragStartPoint.Y) >= SystemParameters.MinimumVerticalDragDistance
            If horizontal OrElse vertical Then
                ' Walks up from the element under the pointer. If any ancestor is a ScrollBar, no
                ' drag starts, so dragging a scroll thumb keeps scrolling.
                Dim d As DependencyObject = TryCast(e.OriginalSource, DependencyObject)
                While d IsNot Nothing
                    If TypeOf d Is System.Windows.Controls.Primitives.ScrollBar Then
                        Return
                    End If
                    d = GetSafeParent(d)
                End While
                ' For a grid whose view model is an IListBaseViewCollection with check boxes
                ' shown, the count is the number of items in VmFilteredList with IsSelected true,
                ' read late-bound. Zero selected starts no drag. Otherwise one item is dragged.
                If TypeOf sender Is XamDataGrid Then
                    Dim ViewModel As Object = CType(sender, XamDataGrid).DataContext
                    Dim NoOfItems As Integer = 1
                    If ViewModel.GetType.GetInterface("IListBaseViewCollection") IsNot Nothing AndAlso ViewModel.ShowSelectCheckBox Then
                        NoOfItems = System.Linq.Enumerable.Count(System.Linq.Enumerable.Cast(Of Object)(CType(ViewModel.VmFilteredList, System.Collections.IEnumerable)), Function(item As Object) CBool(item.IsSelected))
                    End If
                    If NoOfItems > 0 Then StartDragInProcAdorner(sender, e, NoOfItems)
                ElseIf TypeOf sender Is ListBox Then
                    StartDragInProcAdorner(sender, e, 1)
                ElseIf TypeOf sender Is ContentControl Then
                    StartDragInProcAdorner(sender, e, 1)
                Else
                    ' Any other registered sender type ends the move with an exception.
                    Throw New NotSupportedException("Drag only supports XamDataGrid, ListBox, and ContentControl.")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses the visual parent for visuals and falls back to the logical parent.
    ''' VisualTreeHelper.GetParent throws for content elements such as Run, which are not visuals.
    ''' </summary>
    Private Shared Function GetSafeParent(d As DependencyObject) As DependencyObject
        If d Is Nothing Then
            Return Nothing
        Else
            Dim parent As DependencyObject = Nothing
            If TypeOf d Is Visual OrElse TypeOf d Is Media3D.Visual3D Then
                parent = VisualTreeHelper.GetParent(d)
            End If
            If parent Is Nothing Then
                parent = LogicalTreeHelper.GetParent(d)
            End If
            Return parent
        End If
    End Function

    Protected Friend Sub Drag_PreviewMouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs)
        DragStartPoint = e.GetPosition(sender)
        DragStartPointSet = True
    End Sub


    Protected Friend Sub Drag_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs)
        ' Clearing both flags means the next move needs a fresh press before a drag can start.
        DragStartPointSet = False
        IsDragging = False
    End Sub


    ''' <summary>
    ''' The control a drag began from. ProcessDrop reads its DataContext and Name and then sets it
    ''' back to Nothing.
    ''' </summary>
    Public DragStartControl As Control
    'Handles needing to translate view model data into string for adorner.
    Private Sub StartDragInProcAdorner(sender As Object, e As MouseEventArgs, NoOfItems As Integer)
        DragStartControl = CType(sender, Control)
        DragScope = TryCast(Content, FrameworkElement)
        ' All three branches follow the same order: attach the scope handlers, add a hidden
        ' adorner, set IsDragging, run DoDragDrop, then remove the adorner and handlers. The Catch
        ' blocks repeat that cleanup, so a failed drag leaves no scope handlers attached.
        If TypeOf sender Is XamDataGrid Then
            Try
                Dim XamGrid As XamDataGrid = CType(sender, XamDataGrid)
                ' With no active record, the method exits before any handler is attached, so
                ' nothing needs cleaning up.
                If XamGrid.ActiveRecord Is Nothing Then Exit Sub

                AddHandler DragScope.PreviewDragOver, AddressOf DragScope_DragOver
                AddHandler DragScope.DragLeave, AddressOf DragScope_DragLeave
                AddHandler DragScope.QueryContinueDrag, AddressOf DragScope_QueryContinueDrag

                Dim IvmCollection As Boolean = False
                If XamGrid.DataContext.GetType.GetInterface("IListBaseViewCollection") IsNot Nothing Then
                    IvmCollection = True
                End If

                Dim DraggingListBox As DataRecordPresenter = Nothing
                DraggingListBox = TryCast(DataRecordPresenter.FromRecord(XamGrid.ActiveRecord), DataRecordPresenter)
                ' In check-box mode the adorner shows "Moving N items", for example "Moving 3
                ' items". Otherwise it shows the item's DropItemDescription with 0.5 as the last
                ' argument when the description is non-empty, or falls back to the record
                ' presenter.
                If (IvmCollection AndAlso XamGrid.DataContext.ShowSelectCheckBox) Then
                    Adorner = New DragAdorner(DragScope, "Moving " & NoOfItems & " items", 0.75)
                    Layer = AdornerLayer.GetAdornerLayer(DragScope)
                    Layer.Add(Adorner)
                Else
                    If GetType(IDragAndDropViewModel).IsAssignableFrom(XamGrid.ActiveDataItem.GetType) Then
                        If DirectCast(XamGrid.ActiveDataItem, IDragAndDropViewModel).DropItemDescription <> "" Then
                            Adorner = New DragAdorner(DragScope, DirectCast(XamGrid.ActiveDataItem, IDragAndDropViewModel).DropItemDescription, 0.5)
                        Else
                            Adorner = New DragAdorner(DragScope, DraggingListBox, 0.75)
                        End If
                    Else
                        Adorner = New DragAdorner(DragScope, DraggingListBox, 0.75)
                    End If
                    Layer = AdornerLayer.GetAdornerLayer(DragScope)
                    Layer.Add(Adorner)
                End If
                ' The adorner stays hidden until the first DragOver sets its offsets and shows it.
                Adorner.Visibility = Visibility.Hidden
                IsDragging = True
                DragHasLeftScope = False
                ' The record presenter is the payload. ProcessDrop fetches it by
                ' DataRecordPresenter type to reach the record's DataItem.
                Dim data As New DataObject(DraggingListBox)
                ' Blocks until the drop completes or is cancelled. Drop handlers such as
                ' ProcessDrop run inside this call while IsDragging is still True.
                DragDrop.DoDragDrop(DragScope, data, DragDropEffects.Move)
                'CleanUp
                AdornerLayer.GetAdornerLayer(DragScope).Remove(Adorner)
                Adorner = Nothing
                RemoveHandler DragScope.PreviewDragOver, AddressOf DragScope_DragOver
                RemoveHandler DragScope.DragLeave, AddressOf DragScope_DragLeave
                RemoveHandler DragScope.QueryContinueDrag, AddressOf DragScope_QueryContinueDrag
                IsDragging = False
            Catch ex As Exception
                If DragScope IsNot Nothing Then
                    RemoveHandler DragScope.PreviewDragOver, AddressOf DragScope_DragOver
                    RemoveHandler DragScope.DragLeave, AddressOf DragScope_DragLeave
                    RemoveHandler DragScope.QueryContinueDrag, AddressOf DragScope_QueryContinueDrag
                End If
                If Adorner IsNot Nothing Then
                    AdornerLayer.GetAdornerLayer(DragScope).Remove(Adorner)
                End If
                Adorner = Nothing
                IsDragging = False
            End Try
        ElseIf TypeOf sender Is ListBox Then

            Try
                Dim ItemList As ListBox = CType(sender, ListBox)
                ' With no selected item, the method exits before handlers are attached.
                If ItemList.SelectedItem Is Nothing Then Exit Sub

                AddHandler DragScope.PreviewDragOver, AddressOf DragScope_DragOver
                AddHandler DragScope.DragLeave, AddressOf DragScope_DragLeave
                AddHandler DragScope.QueryContinueDrag, AddressOf DragScope_QueryContinueDrag

                'Use the drag and drop view model. This returns some text based on the data for the adorner.
                Adorner = New DragAdorner(DragScope, DirectCast(ItemList.SelectedItem, IDragAndDropViewModel).DropItemDescription, 0.75)

                Layer = AdornerLayer.GetAdornerLayer(DragScope)
                Layer.Add(Adorner)
                Adorner.Visibility = Visibility.Hidden
                IsDragging = True
                DragHasLeftScope = False
                ' Stored under the BaseViewModel type format, which is the format ProcessDrop asks
                ' for when the payload is not a grid record.
                Dim data As New DataObject(GetType(BaseViewModel), ItemList.SelectedItem)
                DragDrop.DoDragDrop(DragScope, data, DragDropEffects.Move)
                AdornerLayer.GetAdornerLayer(DragScope).Remove(Adorner)
                Adorner = Nothing
                RemoveHandler DragScope.PreviewDragOver, AddressOf DragScope_DragOver
                RemoveHandler DragScope.DragLeave, AddressOf DragScope_DragLeave
                RemoveHandler DragScope.QueryContinueDrag, AddressOf DragScope_QueryContinueDrag
                IsDragging = False
            Catch ex As Exception
                If DragScope IsNot Nothing Then
                    RemoveHandler DragScope.PreviewDragOver, AddressOf DragScope_DragOver
                    RemoveHandler DragScope.DragLeave, AddressOf DragScope_DragLeave
                    RemoveHandler DragScope.QueryContinueDrag, AddressOf DragScope_QueryContinueDrag
                End If
                If Adorner IsNot Nothing Then
                    AdornerLayer.GetAdornerLayer(DragScope).Remove(Adorner)
                End If
                Adorner = Nothing
                IsDragging = False
            End Try

        ElseIf TypeOf sender Is ContentControl Then
            Try

                Dim ListElement As ContentControl = CType(sender, ContentControl)

                AddHandler DragScope.PreviewDragOver, AddressOf DragScope_DragOver
                AddHandler DragScope.DragLeave, AddressOf DragScope_DragLeave
                AddHandler DragScope.QueryContinueDrag, AddressOf DragScope_QueryContinueDrag

                ' A string DataContext is used directly as the adorner text. Any other DataContext
                ' must implement IDragAndDropViewModel, or the cast fails and the Catch block
                ' cleans up.
                If TypeOf ListElement.DataContext Is String Then
                    Adorner = New DragAdorner(DragScope, CType(ListElement.DataContext, String), 0.75)
                Else
                    Adorner = New DragAdorner(DragScope, DirectCast(ListElement.DataContext, IDragAndDropViewModel).DropItemDescription, 0.75)
                End If

                Layer = AdornerLayer.GetAdornerLayer(DragScope)
                Layer.Add(Adorner)
                Adorner.Visibility = Visibility.Hidden
                IsDragging = True
                DragHasLeftScope = False
                Dim data As New DataObject(GetType(BaseViewModel), ListElement.DataContext)
                DragDrop.DoDragDrop(DragScope, data, DragDropEffects.Move)
                AdornerLayer.GetAdornerLayer(DragScope).Remove(Adorner)
                Adorner = Nothing
                RemoveHandler DragScope.PreviewDragOver, AddressOf DragScope_DragOver
                RemoveHandler DragScope.DragLeave, AddressOf DragScope_DragLeave
                RemoveHandler DragScope.QueryContinueDrag, AddressOf DragScope_QueryContinueDrag
                IsDragging = False
            Catch ex As Exception
                If DragScope IsNot Nothing Then
                    RemoveHandler DragScope.PreviewDragOver, AddressOf DragScope_DragOver
                    RemoveHandler DragScope.DragLeave, AddressOf DragScope_DragLeave
                    RemoveHandler DragScope.QueryContinueDrag, AddressOf DragScope_QueryContinueDrag
                End If
                If Adorner IsNot Nothing Then
                    AdornerLayer.GetAdornerLayer(DragScope).Remove(Adorner)
                End If
                Adorner = Nothing
                IsDragging = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Once DragLeave has marked the drag as out of scope, the next query cancels the whole drag
    ''' operation.
    ''' </summary>
    Private Sub DragScope_QueryContinueDrag(sender As Object, e As QueryContinueDragEventArgs)
        If DragHasLeftScope Then
            e.Action = DragAction.Cancel
            e.Handled = True
        End If
    End Sub
    Private Sub DragScope_DragLeave(sender As Object, e As DragEventArgs)
        ' DragLeave also bubbles up from child elements. Only a leave raised by the scope itself
        ' is considered.
        If e.OriginalSource IsNot DragScope Then
            Exit Sub
        End If

        Dim point As Point = e.GetPosition(DragScope)
        ' Only a pointer position outside the scope's content bounds marks the drag as having
        ' left.
        Dim test As Rect = VisualTreeHelper.GetContentBounds(DragScope)
        If Not test.Contains(point) Then
            DragHasLeftScope = True
            e.Handled = True

        End If
    End Sub
    ''' <summary>
    ''' Keeps the adorner at the pointer in scope coordinates. It always reports Move, and because
    ''' the preview event is handled, child elements cannot change the effect.
    ''' </summary>
    Public Sub DragScope_DragOver(ByVal sender As Object, ByVal args As DragEventArgs)
        If Adorner IsNot Nothing Then
            Adorner.LeftOffset = args.GetPosition(DragScope).X
            Adorner.TopOffset = args.GetPosition(DragScope).Y
            Adorner.Visibility = Visibility.Visible
        End If
        args.Effects = DragDropEffects.Move
        args.Handled = True
    End Sub

    'Capture the stackpanel drop event.
    Public Sub Window_Drop(sender As Object, e As DragEventArgs)
        ProcessDrop(sender, e)
    End Sub
    ''' <summary>
    ''' Resolves the destination and the dragged data, then hands both to the source view model's
    ''' drop command.
    ''' </summary>
    Public Sub ProcessDrop(sender As Object, e As DragEventArgs)

        ' A drop that did not begin with a drag in progress from this window is
        ' ignored.
        If DragStartControl Is Nothing OrElse Not IsDragging Then Exit Sub

        'Now we having the starting point and the final drop item
        Dim StartElement As DependencyObject = TryCast(e.OriginalSource, DependencyObject)
        'Find the destination control (use the original sender if none found up the tree)
        Dim DestinatioControl As Object = FindDroppableAncestor(StartElement)
        ' With no named, drop-enabled ancestor under the pointer, the element whose drop handler
        ' called this method is the destination.
        If DestinatioControl Is Nothing Then
            DestinatioControl = sender
        End If

        Dim DragData As Object = Nothing

        'Lets see if the drag control handles offer some control.
        'We will drill down to the drop control. If it handles then we will check the CanHandleDrop
        Dim DragCallback As IDragAndDropCollectionViewModel = Nothing
        ' A collection view model receives the drop itself, with a grid record unwrapped to its
        ' DataItem. An item view model passes the drop to its late-bound ParentCollection. For any
        ' other DataContext no command runs, but the start state is still reset below.
        If GetType(IDragAndDropCollectionViewModel).IsAssignableFrom(DragStartControl.DataContext.GetType) Then
            DragCallback = CType(DragStartControl.DataContext, IDragAndDropCollectionViewModel)
            Dim dataGridRecord As DataRecordPresenter = TryCast(e.Data.GetData(GetType(DataRecordPresenter)), DataRecordPresenter)
            If Not dataGridRecord Is Nothing Then
                DragData = DirectCast(TryCast(dataGridRecord.Record, DataRecord).DataItem, Object)
            Else
                'Not come from XamDataGrid
                DragData = e.Data.GetData(GetType(BaseViewModel))
            End If
        ElseIf GetType(IListModifyItemBaseViewModel).IsAssignableFrom(DragStartControl.DataContext.GetType) Then
            DragCallback = DragStartControl.DataContext.ParentCollection
            DragData = e.Data.GetData(GetType(BaseViewModel))
        End If

        'Now execute the Drop command. 
        'This will handle the actual data model movement of the IVM from one collection to anouter.
        If DragCallback IsNot Nothing Then
            ' The destination context starts as the DataContext of the element under the pointer.
            ' For a TextBlock it is taken instead from the Parent of the element
            ' WPFHelper.GetParent returns, when that Parent exists.
            Dim DestinationDataContext As Object = e.OriginalSource.DataContext
            Dim DropItem As DropDetail
            Dim ParentElement As Object
            If e.OriginalSource.GetType Is GetType(TextBlock) Then
                ParentElement = CType(WPFHelper.GetParent(e.OriginalSource), FrameworkElement).Parent
                If ParentElement IsNot Nothing Then
                    DestinationDataContext = ParentElement.DataContext
                End If
            End If

            ' Grid contexts are unwrapped: a DataRecord to its DataItem, and a FieldLayout to its
            ' DataContext. The exact type is compared, so derived types are not unwrapped.
            If DestinationDataContext.GetType Is GetType(DataRecord) Then
                DestinationDataContext = DestinationDataContext.DataItem
            ElseIf DestinationDataContext.GetType Is GetType(FieldLayout) Then
                DestinationDataContext = DestinationDataContext.DataContext
            End If

            'Provide drag information up to the ViewModel
            DropItem = New DropDetail With {.DropData = DragData,
                                            .SourceName = DragStartControl.Name,
                                            .DestinationName = If(sender.Name = "ConsoleView", DestinatioControl.Name, sender.Name),
                                            .DestinationDataContext = DestinationDataContext}


            ' DestinationName is the sender's name, except when the sender is named "ConsoleView",
            ' where the name of the droppable ancestor is used. The command runs only if
            ' CanExecute accepts this detail.
            If DragCallback.DropCommandCommand.CanExecute(DropItem) Then
                DragCallback.DropCommandCommand.Execute(DropItem)
            End If


        End If
        ' Clears the start control so a later drop without a new drag exits at the first check.
        ' IsDragging is reset by StartDragInProcAdorner after DoDragDrop returns.
        DragStartPoint = New Point(0, 0)
        DragStartControl = Nothing
    End Sub
    ''' <summary>
    ''' Returns the nearest element, starting with the child itself and walking up the visual tree,
    ''' that is a FrameworkElement with AllowDrop set and a non-empty Name. For example, a TextBlock
    ''' inside a named ListBox that allows drops resolves to the ListBox. With no match it returns
    ''' Nothing.
    ''' </summary>
    Public Function FindDroppableAncestor(ByVal child As DependencyObject) As FrameworkElement
        Dim parent As DependencyObject = child
        While parent IsNot Nothing
            Dim element As FrameworkElement = TryCast(parent, FrameworkElement)
            If element IsNot Nothing AndAlso element.AllowDrop = True AndAlso element.Name <> "" Then
                Return element
            End If
            parent = VisualTreeHelper.GetParent(parent)
        End While
        Return Nothing
    End Function

End Class
