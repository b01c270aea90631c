' Routes each command to the diary-info editor first and passes it to the base handler only when
' the editor leaves it unprocessed. The nested week-start item stores a session number, the Sunday
' that starts the given date's week, and a term number, and formats the first two for display.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Partial Public Class ActivityPlanYearViewModel

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        Dim processed As CommandReplyContext

        processed = Await ActivityPlanViewModelCollection.EditDiaryInfoViewModel.ProcessCommandAsync(Param)

        ' A new reply is returned here, so any other data in the editor's reply is not passed on.
        If processed.CommandProcessed = True Then Return New CommandReplyContext(True)

        processed = Await MyBase.ProcessCommandAsync(Param)

        Return processed
    End Function



    Public Class WeekStartViewModel
        Inherits BaseViewModel

        Private m_SessionNo As Integer

        Public Property SessionNo As Integer
            Get
                Return m_SessionNo
            End Get
            Set(value As Integer)
                If ChangePropertyValue(m_SessionNo, value) Then RaisePropertyChanged("SessionNo")
            End Set
        End Property

        Private m_WeekStartDate As Date
        Public Property WeekStartDate As Date
            Get
                Return m_WeekStartDate
            End Get
            Set(value As Date)
                If ChangePropertyValue(m_WeekStartDate, value) Then RaisePropertyChanged("WeekStartDate")
            End Set
        End Property

        Public ReadOnly Property WeekStartDsc As String
            Get
                ' The custom format ## prints nothing when the session number is 0.
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "Session : {0:##}  W/S : {1:dd-MMM-yy}", SessionNo, WeekStartDate)
            End Get
        End Property

        Public Property TermNo As Integer

        Public Sub New(DiarySessionNo As Integer, StartDateTime As DateTime, WeekTermNo As Integer)
            SessionNo = DiarySessionNo
            ' DayOfWeek counts from Sunday as 0, so a Wednesday (3) moves back three days; the
            ' time of day is kept.
            WeekStartDate = StartDateTime.AddDays(0 - StartDateTime.DayOfWeek)
            TermNo = WeekTermNo
        End Sub


    End Class
End Class
