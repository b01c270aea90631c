' Turns several Infragistics schedule and WPF event-argument types into a single ScheduleEventArgs
' that carries an EventName plus either diary view models or dates, so one handler can receive
' them all. Convert tests the runtime type branch by branch and builds a payload for each. For
' selection and mouse events, the converter parameter must be the calendar view or the source
' element, because data is read from it. Activity data items are cast to DiaryViewModel, so the
' schedule must be bound to those objects. Unknown types give Nothing, and ConvertBack throws.
Imports System.Globalization
Imports System.Windows.Data
Imports System.Windows
Imports System.Windows.Input
Imports Tortenix.Xperios.ViewModels
Imports Infragistics.Controls.Schedules
Imports Infragistics.Controls.Editors

''' <summary>
''' Class ScheduleCommandConverter.
''' Implements IValueConverter
''' </summary>
Public Class ScheduleCommandConverter
    Implements IValueConverter

    ''' <summary>
    ''' Converts the incoming value and converts to the ScheduleEventArgs
    ''' </summary>
    ''' <param name="value">The value.</param>
    ''' <param name="targetType">Type of the target.</param>
    ''' <param name="parameter">The parameter.</param>
    ''' <param name="culture">The culture.</param>
    ''' <returns></returns>
    Private Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' For a changed activity, only that activity's data item is wrapped in a one-element list.
        If TypeOf value Is ActivityChangedEventArgs Then
            Dim ace As ActivityChangedEventArgs = CType(value, ActivityChangedEventArgs)
            Dim args As New ScheduleEventArgs With {
                .EventName = "ActivityChanged",
                .ActivityList = New List(Of DiaryViewModel) From {CType(ace.Activity.DataItem, DiaryViewModel)}
            }
            Return args
        ElseIf TypeOf value Is SelectedActivitiesChangedEventArgs Then
            Dim sace As SelectedActivitiesChangedEventArgs = CType(value, SelectedActivitiesChangedEventArgs)
            ' The parameter must be the XamOutlookCalendarView. The list is read from its
            ' SelectedActivities at the moment of the event, not from the event args.
            Dim xoc As XamOutlookCalendarView = CType(parameter, XamOutlookCalendarView)
            Dim args As New ScheduleEventArgs With {
                .EventName = "SelectedActivitiesChanged"
            }

            args.ActivityList = New List(Of DiaryViewModel)
            ' An empty selection produces an empty list, not Nothing.
            For Each item As ActivityBase In xoc.SelectedActivities
                args.ActivityList.Add(CType(item.DataItem, DiaryViewModel))
            Next

            Return args
        ElseIf TypeOf value Is ActivityDialogDisplayingEventArgs Then
            Dim add As ActivityDialogDisplayingEventArgs = CType(value, ActivityDialogDisplayingEventArgs)
            Dim args As New ScheduleEventArgs With {
                .EventName = "ActivityDialogDisplaying",
                .ActivityList = New List(Of DiaryViewModel) From {CType(add.Activity.DataItem, DiaryViewModel)}
            }
            ' Setting Cancel marks the dialog-displaying event as cancelled, so the calendar's own
            ' activity dialog is suppressed. This side effect happens during conversion, before
            ' the payload is used.
            CType(add, CancellableActivityEventArgs).Cancel = True
            Return args
        ElseIf TypeOf value Is MouseEventArgs Then
            Dim me1 As MouseEventArgs = CType(value, MouseEventArgs)
            Dim fw As FrameworkElement = CType(parameter, FrameworkElement)
            ' The name joins the routed event name and the element name with a dash; for example,
            ' MouseDoubleClick on an element named DayView gives "MouseDoubleClick-DayView".
            Dim args As New ScheduleEventArgs With {
                .EventName = me1.RoutedEvent.Name & "-" & fw.Name
            }
            Return args
        ElseIf TypeOf value Is SelectedDatesChangedEventArgs Then
            Dim sdc As SelectedDatesChangedEventArgs = CType(value, SelectedDatesChangedEventArgs)
            Dim args As New ScheduleEventArgs With {
                .EventName = "SelectedDatesChanged"
            }
            args.SelectedDates = New List(Of Date)
            ' Only the dates added to the selection are copied, so dates removed from it are not
            ' reported.
            For Each sel As Date In sdc.AddedDates
                args.SelectedDates.Add(sel)
            Next
            Return args
        Else
            ' Any other argument type gives Nothing as the converted payload.
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Does not work yet
    ''' </summary>
    ''' <param name="value"></param>
    ''' <param name="targetType"></param>
    ''' <param name="parameter"></param>
    ''' <param name="culture"></param>
    ''' <returns></returns>
    Private Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New Exception("The method or operation is not implemented.")
    End Function
End Class
