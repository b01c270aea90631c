Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' What an activity's own load and save call as their base (ExamSessionApplicantViewModel.4).
''' </summary>
Partial Public MustInherit Class PupilActivityViewModel

    ''' <summary>
    ''' The activity's linked tables loaded (LoadLinkedTablesAsync).
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await LoadLinkedTablesAsync()
    End Function

    ''' <summary>
    ''' After a save, the exam session applicant's copy in the local lookup store is written again,
    ''' or removed when the record was deleted.
    ''' </summary>
    Protected Async Function UpdateLKDataAsync(ExamSessionApplicantProxy As ExamSessionApplicantProxy) As Task
        Dim Model As ExamSessionApplicantModel = ItemModelBase
        If Model.WasAddedOrModified() Then
            Await ExamSessionApplicantProxy.UpdateExamSessionApplicantToSyncAsync(True, Model)
        ElseIf Model.WasDeleted() Then
            Await ExamSessionApplicantProxy.DeleteExamSessionApplicantToSyncAsync(True, Model.ExamSessionApplicant)
        End If
    End Function

    ''' <summary>
    ''' An activity's save: its kind's UpdateAsync (before-update code, the proxy save, after-update
    ''' code), as GroupMemberViewModel.51 and StudyMemberViewModel.15 hold it.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Return Await UpdateAsync()
    End Function

    ''' <summary>
    ''' The update of an activity whose kind holds none: the base's save.
    ''' </summary>
    Protected Overridable Async Function UpdateAsync() As Task(Of ServerReplyContext)
        Return Await MyBase.SaveDataAsync()
    End Function

End Class

Partial Public MustInherit Class PupilActivityViewModel

    ''' <summary>
    ''' The kinds an activity's ActivityType names (PupilActivityType.Id). EventTemplate is
    ''' an event template's kind, which no activity type of this program names.
    ''' </summary>
    Public Enum PupilActivityTypeEnum
        None
        Audition
        [Event]
        Exam
        Study
        Membership
        ResourceHire
        Teaching
        EventTemplate
    End Enum

End Class

''' <summary>
''' An activity's type: the name PupilActivityViewModel.ActivityType gives, and the kind that name
''' stands for (Id; None for a name of no kind).
''' </summary>
Public Class PupilActivityType

    Public ReadOnly Property Name As String

    Public Sub New(Name As String)
        Me.Name = Name
    End Sub

    Public ReadOnly Property Id As PupilActivityViewModel.PupilActivityTypeEnum
        Get
            Dim Kind As PupilActivityViewModel.PupilActivityTypeEnum
            [Enum].TryParse(If(Name, "").Replace(" ", ""), Kind)
            Return Kind
        End Get
    End Property

End Class
