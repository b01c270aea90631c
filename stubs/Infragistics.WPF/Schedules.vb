' Stands in for the schedule controls of the commercial WPF control library (Infragistics.Controls.Schedules:
' XamScheduleDataManager, ListScheduleDataConnector, XamOutlookCalendarView with its day, week, timeline and month
' views, XamDateNavigator, the activity event arguments, and Primitives' Timescale and DateInfoProvider), which can't
' be had. The calendar view keeps the selected date and the selected activities, and the date navigator is WPF's own
' Calendar; nothing is drawn beyond that, and no user action raises the activity events.
Imports System.Globalization
Imports System.Windows.Markup
Imports Infragistics.Controls.Schedules.Primitives

Namespace Infragistics.Controls.Schedules

    ''' <summary>An appointment, task or journal entry; DataItem is the item of the list it came from.</summary>
    Public Class ActivityBase
        Inherits DependencyObject

        Public Property DataItem As Object
    End Class

    Public Class ActivityEventArgs
        Inherits EventArgs

        Public Sub New(activity As ActivityBase)
            Me.Activity = activity
        End Sub

        Public ReadOnly Property Activity As ActivityBase
    End Class

    Public Class CancellableActivityEventArgs
        Inherits ActivityEventArgs

        Public Sub New(activity As ActivityBase)
            MyBase.New(activity)
        End Sub

        Public Property Cancel As Boolean
    End Class

    Public Class ActivityChangedEventArgs
        Inherits ActivityEventArgs

        Public Sub New(activity As ActivityBase)
            MyBase.New(activity)
        End Sub
    End Class

    Public Class ActivityDialogDisplayingEventArgs
        Inherits CancellableActivityEventArgs

        Public Sub New(activity As ActivityBase)
            MyBase.New(activity)
        End Sub
    End Class

    Public Class ActivitiesDraggedEventArgs
        Inherits EventArgs

        Public Sub New(activities As IEnumerable(Of ActivityBase))
            Me.Activities = New List(Of ActivityBase)(activities)
        End Sub

        Public ReadOnly Property Activities As IList(Of ActivityBase)
    End Class

    Public Class SelectedActivitiesChangedEventArgs
        Inherits EventArgs

        Public Sub New(added As IEnumerable(Of ActivityBase), removed As IEnumerable(Of ActivityBase))
            AddedActivities = New List(Of ActivityBase)(added)
            RemovedActivities = New List(Of ActivityBase)(removed)
        End Sub

        Public ReadOnly Property AddedActivities As IList(Of ActivityBase)
        Public ReadOnly Property RemovedActivities As IList(Of ActivityBase)
    End Class

    ''' <summary>Holds the schedule's data and date settings, and the activity events of the views it serves.</summary>
    Public Class XamScheduleDataManager
        Inherits FrameworkElement

        Public Shared ReadOnly DateInfoProviderProperty As DependencyProperty = DependencyProperty.Register(
            "DateInfoProvider", GetType(DateInfoProvider), GetType(XamScheduleDataManager), New PropertyMetadata(Nothing))

        Public Property DateInfoProvider As DateInfoProvider
            Get
                Return CType(GetValue(DateInfoProviderProperty), DateInfoProvider)
            End Get
            Set(value As DateInfoProvider)
                SetValue(DateInfoProviderProperty, value)
            End Set
        End Property

        Public Event ActivityChanged As EventHandler(Of ActivityChangedEventArgs)
        Public Event ActivitiesDragged As EventHandler(Of ActivitiesDraggedEventArgs)
    End Class

    Public Enum ResourceCalendarMode
        ResourceSpecific
    End Enum

    ''' <summary>Feeds a data manager from lists of items.</summary>
    Public Class ListScheduleDataConnector
        Inherits FrameworkElement

        Public Shared ReadOnly DataManagerProperty As DependencyProperty = DependencyProperty.Register(
            "DataManager", GetType(XamScheduleDataManager), GetType(ListScheduleDataConnector), New PropertyMetadata(Nothing))

        Public Property DataManager As XamScheduleDataManager
            Get
                Return CType(GetValue(DataManagerProperty), XamScheduleDataManager)
            End Get
            Set(value As XamScheduleDataManager)
                SetValue(DataManagerProperty, value)
            End Set
        End Property

        Public Property ResourceCalendarMode As ResourceCalendarMode
    End Class

    ''' <summary>Base of the calendar views that XamOutlookCalendarView switches between.</summary>
    Public MustInherit Class ScheduleViewBase
        Inherits FrameworkElement

        Public Property ActivityMaxHeight As Double = Double.PositiveInfinity
        Public Property ActivityMinHeight As Double
        Public Property MajorTimescale As Timescale
        Public Property MinorTimescale As Timescale
    End Class

    Public Class DayView
        Inherits ScheduleViewBase
    End Class

    Public Class WorkWeekView
        Inherits ScheduleViewBase
    End Class

    Public Class WeekView
        Inherits ScheduleViewBase
    End Class

    Public Class TimelineView
        Inherits ScheduleViewBase
    End Class

    Public Class MonthView
        Inherits ScheduleViewBase
    End Class

    ''' <summary>An Outlook-like calendar: its views, the selected date and the selected activities.</summary>
    <ContentProperty("Views")>
    Public Class XamOutlookCalendarView
        Inherits Control

        Public Shared ReadOnly SelectedDateProperty As DependencyProperty = DependencyProperty.Register(
            "SelectedDate", GetType(Date?), GetType(XamOutlookCalendarView),
            New FrameworkPropertyMetadata(Nothing, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault))

        Public Property SelectedDate As Date?
            Get
                Return CType(GetValue(SelectedDateProperty), Date?)
            End Get
            Set(value As Date?)
                SetValue(SelectedDateProperty, value)
            End Set
        End Property

        Public ReadOnly Property Views As New ObservableCollection(Of ScheduleViewBase)

        Private ReadOnly m_SelectedActivities As New ObservableCollection(Of ActivityBase)

        Public ReadOnly Property SelectedActivities As ObservableCollection(Of ActivityBase)
            Get
                Return m_SelectedActivities
            End Get
        End Property

        Public Event SelectedActivitiesChanged As EventHandler(Of SelectedActivitiesChangedEventArgs)
        Public Event ActivityDialogDisplaying As EventHandler(Of ActivityDialogDisplayingEventArgs)

        Public Sub New()
            AddHandler m_SelectedActivities.CollectionChanged,
                Sub(s, e)
                    Dim added = If(e.NewItems, New ArrayList()).Cast(Of ActivityBase)()
                    Dim removed = If(e.OldItems, New ArrayList()).Cast(Of ActivityBase)()
                    RaiseEvent SelectedActivitiesChanged(Me, New SelectedActivitiesChangedEventArgs(added, removed))
                End Sub
        End Sub
    End Class

    Public Enum CalendarMode
        OutlookMonth
    End Enum

    ''' <summary>A month calendar for picking dates: WPF's Calendar with the library's names for its range.</summary>
    Public Class XamDateNavigator
        Inherits System.Windows.Controls.Calendar

        Public Property CalendarMode As CalendarMode
        Public Property DisplayDatesOutsideMonths As Boolean = True

        Public Property MinDate As Date
            Get
                Return If(DisplayDateStart, Date.MinValue)
            End Get
            Set(value As Date)
                DisplayDateStart = value
            End Set
        End Property

        Public Property MaxDate As Date
            Get
                Return If(DisplayDateEnd, Date.MaxValue)
            End Get
            Set(value As Date)
                DisplayDateEnd = value
            End Set
        End Property

        ''' <summary>Raised with the dates added to and removed from the selection.</summary>
        Public Shadows Event SelectedDatesChanged As EventHandler(Of Infragistics.Controls.Editors.SelectedDatesChangedEventArgs)

        Protected Overrides Sub OnSelectedDatesChanged(e As System.Windows.Controls.SelectionChangedEventArgs)
            MyBase.OnSelectedDatesChanged(e)
            RaiseEvent SelectedDatesChanged(Me, New Infragistics.Controls.Editors.SelectedDatesChangedEventArgs(
                e.AddedItems.OfType(Of Date)().ToList(), e.RemovedItems.OfType(Of Date)().ToList()))
        End Sub
    End Class

End Namespace

Namespace Infragistics.Controls.Schedules.Primitives

    Public Enum TimescaleUnit
        Minute
        Hour
        Day
        Week
        Month
    End Enum

    ''' <summary>The time slots of a view's axis.</summary>
    Public Class Timescale
        Inherits DependencyObject

        Public Shared ReadOnly OptionsProperty As DependencyProperty = DependencyProperty.Register(
            "Options", GetType(Object), GetType(Timescale), New PropertyMetadata(Nothing))

        Public Property Options As Object
            Get
                Return GetValue(OptionsProperty)
            End Get
            Set(value As Object)
                SetValue(OptionsProperty, value)
            End Set
        End Property

        Public Property Unit As TimescaleUnit = TimescaleUnit.Hour
    End Class

    ''' <summary>The calendar and date formats the schedule controls work with.</summary>
    Public Class DateInfoProvider
        Public Sub New(calendar As System.Globalization.Calendar, dateTimeFormat As DateTimeFormatInfo)
            Me.Calendar = calendar
            Me.DateTimeFormat = dateTimeFormat
        End Sub

        Public ReadOnly Property Calendar As System.Globalization.Calendar
        Public ReadOnly Property DateTimeFormat As DateTimeFormatInfo
    End Class

End Namespace

Namespace Infragistics.Controls.Editors

    Public Class SelectedDatesChangedEventArgs
        Inherits EventArgs

        Public Sub New(addedDates As IList(Of Date), removedDates As IList(Of Date))
            Me.AddedDates = addedDates
            Me.RemovedDates = removedDates
        End Sub

        Public ReadOnly Property AddedDates As IList(Of Date)
        Public ReadOnly Property RemovedDates As IList(Of Date)
    End Class

End Namespace
