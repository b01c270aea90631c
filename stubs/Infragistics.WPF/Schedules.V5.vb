' Stands in for members of the commercial WPF control library's schedules (Infragistics.Controls.Schedules) that the
' V5 views (050) name in XAML: the data manager that an Outlook calendar view shows.

Namespace Infragistics.Controls.Schedules

    Partial Public Class XamOutlookCalendarView
        Public Shared ReadOnly DataManagerProperty As DependencyProperty = DependencyProperty.Register(
            "DataManager", GetType(XamScheduleDataManager), GetType(XamOutlookCalendarView), New PropertyMetadata(Nothing))

        ''' <summary>The data manager whose activities the calendar shows.</summary>
        Public Property DataManager As XamScheduleDataManager
            Get
                Return CType(GetValue(DataManagerProperty), XamScheduleDataManager)
            End Get
            Set(value As XamScheduleDataManager)
                SetValue(DataManagerProperty, value)
            End Set
        End Property
    End Class

End Namespace
