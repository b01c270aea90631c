' An academic year's dates as an activity plan commit reads them (ActivityPlanViewModel.CommitExistingActivityAsync).
Partial Public Class LKAcademicYearViewModel

    ''' <summary>
    ''' The year's first day: the first of the configured start month of AcademicYearNo.
    ''' </summary>
    Public ReadOnly Property StartDate As Date
        Get
            Return New Date(AcademicYearNo, If(XperiosViewModel.CurrentConfiguration?.StartAcademicYearMonth, 9), 1)
        End Get
    End Property

    ''' <summary>
    ''' The year's last day, the day before the next year's first.
    ''' </summary>
    Public ReadOnly Property EndDate As Date
        Get
            Return StartDate.AddYears(1).AddDays(-1)
        End Get
    End Property

    ''' <summary>
    ''' The properties changed on the year while a plan was edited, by name (a lookup row's are
    ''' not edited here, so none).
    ''' </summary>
    Public ReadOnly Property ModifiedProperties As New Dictionary(Of String, Object)

End Class
