''' <summary>
''' Describes one scheduled tuition variation and formats its dates and start time in the current UI
''' culture for display. IsTermDifferent and IsDifferent compare it against a selection view model
''' to tell whether the term or any schedule detail changed.
''' </summary>
Public Class DebtorSLATuitionVariation
    Public Property AcademicYearTerm As Guid?
    Public Property AcademicYearNo As Integer
    Public Property TermNo As Integer
    Public Property AcademicYearTermDsc As String
    Public Property Cost As Decimal
    Public Property TeacherNames As String
    Public Property FromDate As Date
    ''' <summary>
    ''' Day, abbreviated month and two-digit year; the month name follows the current UI culture.
    ''' </summary>
    Public ReadOnly Property FromDate_Formatted As String
        Get
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FromDate)
        End Get
    End Property
    Public Property ToDate As Date
    Public ReadOnly Property ToDate_Formatted As String
        Get
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ToDate)
        End Get
    End Property
    Public Property NoOfSessions As Integer
    Public Property Duration As String
    Public Property StartDateTime As Date
    Public ReadOnly Property StartDateTime_Formatted As String
        Get
            ' 24-hour clock, so a 2:05 PM start shows as 14:05.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:HH:mm}", StartDateTime)
        End Get
    End Property

    ''' <summary>
    ''' Returns False when the selection has no term, and also when this variation's term is
    ''' Nothing, because the nullable comparison then yields Nothing.
    ''' </summary>
    Public Function IsTermDifferent(Debtor_SelectSLAViewModel As Debtor_SelectSLATuitionViewModel) As Boolean
        Return Debtor_SelectSLAViewModel.AcademicYearTerm IsNot Nothing AndAlso AcademicYearTerm <> Debtor_SelectSLAViewModel.AcademicYearTerm
    End Function

    Public Function IsDifferent(Debtor_SelectSLAViewModel As Debtor_SelectSLATuitionViewModel) As Boolean
        ' Without a selected term Guid, the term description is compared instead.
        If Debtor_SelectSLAViewModel.AcademicYearTerm Is Nothing Then
            Return TeacherNames <> Debtor_SelectSLAViewModel.TeacherNames OrElse
                Duration <> Debtor_SelectSLAViewModel.Duration OrElse
                StartDateTime.Hour <> Debtor_SelectSLAViewModel.AdjustedStartTime.Hour OrElse
                StartDateTime.Minute <> Debtor_SelectSLAViewModel.AdjustedStartTime.Minute OrElse
                AcademicYearTermDsc <> Debtor_SelectSLAViewModel.AcademicYearTermDsc
        End If

        ' A Nothing term on this side makes that comparison unknown, so only the other fields can
        ' make the result True.
        Return AcademicYearTerm <> Debtor_SelectSLAViewModel.AcademicYearTerm OrElse
            TeacherNames <> Debtor_SelectSLAViewModel.TeacherNames OrElse
            Duration <> Debtor_SelectSLAViewModel.Duration OrElse
            StartDateTime.Hour <> Debtor_SelectSLAViewModel.AdjustedStartTime.Hour OrElse
            StartDateTime.Minute <> Debtor_SelectSLAViewModel.AdjustedStartTime.Minute
    End Function
End Class
