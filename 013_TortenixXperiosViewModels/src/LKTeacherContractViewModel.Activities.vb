Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

' What a teacher's contract is already used for, as the activity plan commands check it
' (ActivityPlanViewModelCollection.ProcessCommandAsync: AddActivity, EditActivityPlan, EditRecurrence).
Partial Public Class LKTeacherContractViewModel

    ''' <summary>
    ''' A contract marked as the teacher's primary one (PrimaryContract).
    ''' </summary>
    Public ReadOnly Property IsPrimaryContract As Boolean
        Get
            Return PrimaryContract
        End Get
    End Property

    ''' <summary>
    ''' The number of activity plan years the contract is used in.
    ''' </summary>
    Public ReadOnly Property StartedActivities As Integer
        Get
            Return ActivityPlanTeacherContractList.Count
        End Get
    End Property

    Private m_ActivityPlanTeacherContractList As List(Of ActivityPlanTeacherContract)

    ''' <summary>
    ''' One entry per activity plan year whose diary holds sessions paid under this contract, read
    ''' from the diary once, on first use.
    ''' </summary>
    Public ReadOnly Property ActivityPlanTeacherContractList As List(Of ActivityPlanTeacherContract)
        Get
            If m_ActivityPlanTeacherContractList Is Nothing Then
                Dim Reply = Task.Run(Async Function()
                                         Using Proxy As New DiaryProxy
                                             Return Await Proxy.DiaryLookupByTeacherContractAsync(ID)
                                         End Using
                                     End Function).GetAwaiter().GetResult()
                m_ActivityPlanTeacherContractList = New List(Of ActivityPlanTeacherContract)
                If Reply.Success AndAlso Reply.ModelList IsNot Nothing Then
                    For Each PlanYear In Reply.ModelList.Where(Function(x) x.ActivityPlanYear IsNot Nothing).Select(Function(x) x.ActivityPlanYear.Value).Distinct
                        m_ActivityPlanTeacherContractList.Add(New ActivityPlanTeacherContract With {.ActivityPlanYearPlanTeacherModel = New ActivityPlanYearPlanTeacher With {.ActivityPlanYearID = PlanYear}})
                    Next
                End If
            End If
            Return m_ActivityPlanTeacherContractList
        End Get
    End Property

    ''' <summary>
    ''' The contract's use in one activity plan year.
    ''' </summary>
    Public Class ActivityPlanTeacherContract
        Public Property ActivityPlanYearPlanTeacherModel As ActivityPlanYearPlanTeacher
    End Class

    ''' <summary>
    ''' The activity plan year a teacher teaches under the contract.
    ''' </summary>
    Public Class ActivityPlanYearPlanTeacher
        Public Property ActivityPlanYearID As Guid
    End Class

End Class
