' A plan year as its plan's commit reads and saves it (ActivityPlanViewModel.CommitExistingActivityAsync).
Partial Public Class ActivityPlanYearViewModel

    Private m_StartDate As Date?
    Private m_EndDate As Date?

    ''' <summary>
    ''' The plan year's first day: its first term's start unless set.
    ''' </summary>
    Public Property StartDate As Date
        Get
            Return If(m_StartDate, If(LKAcademicYearTerm1ViewModel?.FromDate, Date.MinValue))
        End Get
        Set(value As Date)
            m_StartDate = value
        End Set
    End Property

    ''' <summary>
    ''' The plan year's last day: its last term's end unless set.
    ''' </summary>
    Public Property EndDate As Date
        Get
            Dim LastTerm = {LKAcademicYearTerm6ViewModel, LKAcademicYearTerm5ViewModel, LKAcademicYearTerm4ViewModel, LKAcademicYearTerm3ViewModel, LKAcademicYearTerm2ViewModel, LKAcademicYearTerm1ViewModel}.FirstOrDefault(Function(x) x IsNot Nothing)
            Return If(m_EndDate, If(LastTerm?.ToDate, Date.MaxValue))
        End Get
        Set(value As Date)
            m_EndDate = value
        End Set
    End Property

    ''' <summary>
    ''' Saves the plan year where it was added or changed.
    ''' </summary>
    Public Async Function CommitModifiedChangesAsync() As Task(Of ServerReplyContext)
        If ItemModel Is Nothing OrElse Not (Modified OrElse ItemModel.IsAddedOrModified) Then Return New ServerReplyContext
        Return Await SaveDataAsync()
    End Function

End Class
