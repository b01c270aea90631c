Imports Zendevio.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Xperios.DataProxy

Public Partial Class StudyMemberViewModel
    Implements ITaskPanelViewModel

    Private Shared gTaskPanelDefinition As TaskPanelDefinition
    Private Shared gStudyMemberTaskGroup As TaskGroup
    Private Shared gStudyMemberReportsTaskGroup As TaskGroup
    Private Shared gCreateSendSubscriptionTasks As List(Of TaskDefinition(Of StudyMemberViewModel))
    Private Shared gReportsTasks As List(Of TaskDefinition(Of StudyMemberViewModel))
    Private Shared gOnlineClassesTasks As List(Of TaskDefinition(Of StudyMemberViewModel))

    Protected Function MyValidate(errorList As List(Of String), checkOtherObjects As Boolean) As Boolean

        Return MyBase.MyValidate(errorList, checkOtherObjects)
    End Function

End Class
