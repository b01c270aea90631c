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

    Public Sub StudyMemberLookupItemByStudyMember_StudyMember_Populated(ID As System.Guid)
        ' The grandparent collection must be a StudyMemberViewModelCollection, or this cast
        ' throws. The ID argument is not used.
        DirectCast(Me.ParentCollection.ParentCollection, StudyMemberViewModelCollection).RefreshStudyZero()

    End Sub

    Private m_ItemModel As StudyItemModel

    Public ReadOnly Property Item As StudyItemModel
        Get
            Return m_ItemModel
        End Get
    End Property
    Public ReadOnly Property Item_DisplayName As String
        Get
            Return Me.Item?.DisplayName
        End Get
    End Property
End Class
