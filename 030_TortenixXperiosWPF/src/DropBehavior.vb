' Turns a Drop on an element into an ICommand call. The call carries a DropDetail with the dropped
' item, the names of the source and target elements, and the target's DataContext. The command
' comes from the attached DropCommand property, and setting that property hooks Drop on the
' element.
Imports Tortenix.Xperios.ViewModels
Imports System.Windows
Imports System.Windows.Input
Imports Infragistics.Windows.DataPresenter

Public Class DropBehavior

    Public Shared ReadOnly DropCommandProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("DropCommand",
                                            GetType(ICommand),
                                            GetType(DropBehavior),
                                            New PropertyMetadata(Nothing, AddressOf OnDropCommandChanged))

    Public Shared Sub SetDropCommand(element As UIElement, value As ICommand)
        element.SetValue(DropCommandProperty, value)
    End Sub

    Public Shared Function GetDropCommand(element As UIElement) As ICommand
        Return CType(element.GetValue(DropCommandProperty), ICommand)
    End Function

    Private Shared Sub OnDropCommandChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim element As UIElement = TryCast(d, UIElement)
        If element IsNot Nothing Then
            ' Removing first stops repeated command changes from attaching Drop more than once.
            RemoveHandler element.Drop, AddressOf OnDrop
            AddHandler element.Drop, AddressOf OnDrop
        End If
    End Sub

    Private Shared Sub OnDrop(sender As Object, e As DragEventArgs)
        Dim command As ICommand = GetDropCommand(TryCast(sender, UIElement))
        If command IsNot Nothing Then
            ' The source element is taken from the data stored under the "DragSource" format, when
            ' it is present.
            Dim sourceElement As FrameworkElement = TryCast(e.Data.GetData("DragSource"), FrameworkElement)
            Dim dataItem As Object = Nothing
            ' A dragged DataRecordPresenter takes precedence: its record's data item is used, and
            ' the presenter's parent replaces the DragSource element. Otherwise the payload stored
            ' as BaseViewModel becomes the dropped item.
            Dim dataRecordPresenter As DataRecordPresenter = TryCast(e.Data.GetData(GetType(DataRecordPresenter)), DataRecordPresenter)
            If dataRecordPresenter IsNot Nothing Then
                Dim record As DataRecord = TryCast(dataRecordPresenter.Record, DataRecord)
                If record IsNot Nothing Then
                    dataItem = record.DataItem
                End If
                ' Use the record presenter's parent as the drag source
                sourceElement = CType(dataRecordPresenter.Parent, FrameworkElement)
            Else
                dataItem = e.Data.GetData(GetType(BaseViewModel))
            End If
            Dim dropDetail As New DropDetail() With {
                .DropData = dataItem,
                .SourceName = If(sourceElement?.Name, String.Empty),
                .DestinationName = If(TryCast(sender, FrameworkElement)?.Name, String.Empty),
                .DestinationDataContext = TryCast(sender, FrameworkElement)?.DataContext
            }
            ' The command runs only if it accepts this DropDetail.
            If command.CanExecute(dropDetail) Then
                command.Execute(dropDetail)
            End If
        End If
    End Sub
End Class
