' Plain data classes for school SLA details, nested as a term, then its activities, then each
' activity's variations, with cost totals kept on the term and on each activity.
' SchoolSLAVariation adds text forms of its dates and start time in the current UI culture. Its
' IsDifferent method tells whether a variation no longer matches a selection held in a
' School_SelectSLAViewModel.
Imports Tortenix.Xperios.Models

Public Class SchoolSLATerm
    Public Property AcademicYearTerm As Guid?
    Public Property AcademicYearNo As Integer
    Public Property TermNo As Integer
    Public Property AcademicYearTermDsc As String
    Public Property TotalCost As Decimal
    Public Property SchoolSLAActivityList As List(Of SchoolSLAActivity)
End Class

Public Class SchoolSLAActivity
    Public Property ActivityPlan As Guid
    Public Property ActivityPlanDsc As String
    Public Property TotalCost As Decimal
    Public Property SchoolSLAVariationList As List(Of SchoolSLAVariation)
End Class

Public Class SchoolSLAVariation
    Public Property AcademicYearTerm As Guid?
    Public Property AcademicYearNo As Integer
    Public Property TermNo As Integer
    Public Property AcademicYearTermDsc As String
    Public Property TeacherNames As String
    Public Property FromDate As Date
    Public ReadOnly Property FromDate_Formatted() As String
        Get
            ' Gives day, short month name and two-digit year in the current UI culture. For
            ' example, 5 March 2024 gives 05-Mar-24 under an English culture.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FromDate)
        End Get
    End Property

    Public Property ToDate As Date
    Public ReadOnly Property ToDate_Formatted() As String
        Get
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ToDate)
        End Get
    End Property

    Public Property NoOfSessions As Integer
    Public Property Duration As String
    Public Property StartDateTime As Date
    Public ReadOnly Property StartDateTime_Formatted() As String
        Get
            ' Uses a 24-hour clock with no seconds, so 2:05 pm gives 14:05.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:HH:mm}", StartDateTime)
        End Get
    End Property

    Function IsDifferent(School_SelectSLAViewModel As School_SelectSLAViewModel) As Boolean
        ' When the selection has no term, only teachers, duration and start hour and minute are
        ' compared, and the term is ignored. VB string comparison treats Nothing and an empty
        ' string as equal here.
        If School_SelectSLAViewModel.AcademicYearTerm Is Nothing Then
            Return Not (
                Me.TeacherNames = School_SelectSLAViewModel.TeacherNames AndAlso
                Me.Duration = School_SelectSLAViewModel.Duration AndAlso
                Me.StartDateTime.Hour = School_SelectSLAViewModel.AdjustedStartTime.Hour AndAlso
                Me.StartDateTime.Minute = School_SelectSLAViewModel.AdjustedStartTime.Minute)
        Else
            ' Seconds are ignored, so 09:30:45 and 09:30:00 match. If this variation's own term is
            ' Nothing, the <> test yields Nothing and OrElse leaves the result to the other tests,
            ' so a missing term alone never counts as a difference.
            Return (Me.AcademicYearTerm <> School_SelectSLAViewModel.AcademicYearTerm OrElse
                 Me.TeacherNames <> School_SelectSLAViewModel.TeacherNames OrElse
                 Me.Duration <> School_SelectSLAViewModel.Duration OrElse
                 Me.StartDateTime.Hour <> School_SelectSLAViewModel.AdjustedStartTime.Hour OrElse
                 Me.StartDateTime.Minute <> School_SelectSLAViewModel.AdjustedStartTime.Minute)
        End If

    End Function

End Class
