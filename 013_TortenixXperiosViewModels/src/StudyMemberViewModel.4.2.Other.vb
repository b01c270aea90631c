Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class StudyMemberViewModel
    Public Sub New(ParentCollection As IStudyMemberViewModelCollection , Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = True) 
        m_UseAs = UseAsEnum.StudyMemberEntry
        MyBase.ParentListCollection = ParentCollection
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel

        ' The item joins the parent's list before InitialiseViewModel runs, so the list can
        ' already hold it while it is still being set up.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        ItemTypeDsc = "StudyMembers"

        ' Initialisation runs last, after the model, lookup, attach flag and complexity flag have
        ' all been assigned.
        InitialiseViewModel()

    End Sub

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of Core.ServerReplyContext)
        If ItemModel IsNot Nothing Then
            ' Converting the ID to text and parsing it back gives the same Guid.
            Dim m_Reply As Core.Reply = Await Tortenix.Xperios.ClientServices.StudyMemberClientService.PopulateAsync(System.Guid.Parse(DirectCast(ItemModel, StudyMemberModel).ID.ToString), IncludeDependantsMask)
            If m_Reply IsNot Nothing Then
                Await LoadItemAsync(m_Reply)
                Return New Core.ServerReplyContext With {.Result = m_Reply.Result, .ReplyDescription = m_Reply.ReplyDescription}
            End If
        End If
        ' False is returned without a ReplyDescription when there is no item model or the service
        ' returned no reply.
        Return New Core.ServerReplyContext With {.Result = False}

    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of Core.ServerReplyContext)
        Dim m_Reply As Core.Reply = Await Tortenix.Xperios.ClientServices.StudyMemberClientService.GetLinkedTablesAsync(Me.ID)
        If m_Reply IsNot Nothing Then
            Await LoadItemAsync(m_Reply)
            Return New Core.ServerReplyContext With {.Result = m_Reply.Result, .ReplyDescription = m_Reply.ReplyDescription}
        End If
        Return New Core.ServerReplyContext With {.Result = False}
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of Core.ServerReplyContext)
        ' The base save runs first. If it fails, the update is never sent and the base result is
        ' returned unchanged.
        Dim m_ServerReplyContext As Core.ServerReplyContext = Await MyBase.SaveDataAsync
        If m_ServerReplyContext.Result = False Then Return m_ServerReplyContext
        Dim m_Reply As Tortenix.Core.Reply = Await Tortenix.Xperios.ClientServices.StudyMemberClientService.UpdateAsync(ItemModel)
        ' Locks are refreshed after the update whatever its result.
        Me.RefreshLocks()
        Return New Core.ServerReplyContext With {.Result = m_Reply.Result, .ReplyDescription = m_Reply.ReplyDescription}
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Dim m_AppList As List(Of LKAppointmentProxy) = Tortenix.Xperios.ClientServices.AppointmentClientService.PopulateAllLK()
        Dim m_PupilList As List(Of AuditionApplicantProxy) = Tortenix.Xperios.ClientServices.AuditionApplicantClientService.PopulateAllLK()

    End Function

End Class
