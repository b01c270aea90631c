' Sets up the diary's schedule data manager so its dates use the current culture's calendar with
' weeks starting on Sunday. The constructor builds the week format, pairs it with that calendar in
' a TortenixDateInfoProvider, and assigns the provider once the component is initialized.
Imports Infragistics.Controls.Schedules
Imports Infragistics.Controls.Schedules.Primitives
Imports System.Globalization
Imports System.Windows

Public Class ucDiaryDisplay

    Inherits System.Windows.Controls.UserControl

    Public Sub New()

        InitializeComponent()

        ' A new DateTimeFormatInfo starts from invariant-culture settings, so only the first day
        ' of the week is changed from those defaults.
        Dim dtFormat As New DateTimeFormatInfo()
        dtFormat.FirstDayOfWeek = System.DayOfWeek.Sunday
        Dim diWin As New TortenixDateInfoProvider(System.Globalization.CultureInfo.CurrentCulture.Calendar, dtFormat)
        Me.dataManager.DateInfoProvider = diWin

    End Sub

    Private Sub dataManager_ActivityChanged(ByVal sender As System.Object, ByVal e As Infragistics.Controls.Schedules.ActivityChangedEventArgs)

    End Sub

    Private Sub dataManager_ActivitiesDragged(ByVal sender As System.Object, ByVal e As Infragistics.Controls.Schedules.ActivitiesDraggedEventArgs)

    End Sub

End Class

Public Class TortenixDateInfoProvider
    Inherits Infragistics.Controls.Schedules.Primitives.DateInfoProvider

    ''' <summary>
    ''' Hands the calendar and format straight to the base provider unchanged.
    ''' </summary>
    Public Sub New(ByVal calendar As System.Globalization.Calendar, ByVal dateTimeFormat As DateTimeFormatInfo)
        MyBase.New(calendar, dateTimeFormat)
    End Sub

End Class
