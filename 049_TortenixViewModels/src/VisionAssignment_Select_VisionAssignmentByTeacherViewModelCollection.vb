' Fetches vision assignments for a teacher and vision period from the server and turns each
' returned model into a row view model for a list. GetItems calls the proxy and passes the reply
' to LoadList, which resets the list and raises change notifications. The constructors decide
' which parent objects the collection reports to. A shared design-mode property supplies a
' one-item sample collection.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy

Public Class VisionAssignment_Select_VisionAssignmentByTeacherViewModelCollection
    Inherits ListBaseViewModelCollection(Of VisionAssignment_Select_VisionAssignmentByTeacherViewModel)

    Public               Sub New()
        MyBase.New()
    End sub
    ''' <summary>
    ''' Used for a top-level list: it clears both parent links and marks the collection as not
    ''' dependent, so only the container is kept.
    ''' </summary>
    Public               Sub New(ByVal ParentContainerViewModel as IContainerViewModel)
        MyBase.New()
        MyBase.ParentRecordCardViewModel = nothing
        MyBase.ParentViewModel = nothing
        MyBase.IsDependancyViewModel = false
        
        MyBase.ParentContainerViewModel = ParentContainerViewModel
    End sub
    ''' <summary>
    ''' If ParentViewModel is omitted, the record card itself is used as the parent view model.
    ''' </summary>
    Public               Sub New(ByVal ParentRecordCardViewModel as IRecordCardBaseViewModel, ByVal ParentContainerViewModel as IContainerViewModel, Optional ByVal ParentViewModel as ICommonViewModel = nothing)
        MyBase.New()
        
        MyBase.ParentRecordCardViewModel = ParentRecordCardViewModel
        if ParentViewModel is nothing then
            MyBase.ParentViewModel = ParentRecordCardViewModel
        else
            MyBase.ParentViewModel = ParentViewModel
        end if
        
        MyBase.ParentContainerViewModel = ParentContainerViewModel

    End sub

    ''' <summary>
    ''' Only a successful reply clears vmList and builds a view model for each returned model.
    ''' Change notifications are then raised for both vmList and vmFilteredList.
    ''' </summary>
    Private Sub            LoadList(ByVal ServerReply as ServerModelListReplyContext(of VisionAssignment_Select_VisionAssignmentByTeacherModel))
        if ServerReply.Success then
            vmList.Clear()

            For Each M in ServerReply.ModelList
                dim R as new VisionAssignment_Select_VisionAssignmentByTeacherViewModel(Me, true) with {.ItemModel = M}
            next

            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        end if

        ' This check runs even when Success is false, so a failed reply keeps the earlier rows and
        ' can still trigger selection.
        if vmList.Count > 0 then
            SetSelected(-1, true)
        End if
    End sub

    Public Function        Add(ByVal VisionAssignment_Select_VisionAssignmentByTeacherModel as VisionAssignment_Select_VisionAssignmentByTeacherModel) as VisionAssignment_Select_VisionAssignmentByTeacherViewModel
        dim R as new VisionAssignment_Select_VisionAssignmentByTeacherViewModel(me, true) with { .ItemModel = VisionAssignment_Select_VisionAssignmentByTeacherModel }
        return R
    End Function
    Public Overrides Sub   RefreshModifiedItem(ID as guid)
        exit sub
    End Sub
    Public Shared ReadOnly Property VisionAssignment_Select_VisionAssignmentByTeacherViewModelCollection_DesignMode As VisionAssignment_Select_VisionAssignmentByTeacherViewModelCollection
        Get
            ' With a single Nothing argument, the container-only constructor is chosen, so this
            ' sample instance has no parents.
            dim R as new VisionAssignment_Select_VisionAssignmentByTeacherViewModelCollection(Nothing)
            R.vmList.Add(VisionAssignment_Select_VisionAssignmentByTeacherViewModel.VisionAssignment_Select_VisionAssignmentByTeacherViewModel_DesignMode)
            return R
        End Get
    End Property

    ''' <summary>
    '''     Contains: GETs the Vision Assignment (Action Plan Only) associated with teacher and vision period was selected.
    ''' </summary>
    Public Async Function  GetItems(ByVal TeacherID As System.Guid, ByVal VisionPeriod As System.Guid) As Task(Of ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByTeacherModel))
        ' The reply is returned as well as loaded, so the caller can check Success.
        Dim Proxy as new VisionAssignmentProxy()

        Dim ServerReply as ServerModelListReplyContext(of VisionAssignment_Select_VisionAssignmentByTeacherModel) = await Proxy.Select_VisionAssignmentByTeacherAsync(TeacherID, VisionPeriod, false)
        LoadList(ServerReply)

        Return ServerReply
    End Function

    ''' <summary>
    '''     Contains: Does nothing for now.
    ''' </summary>
    Public Overrides Async Function     LoadLookups() as System.Threading.Tasks.Task(of Boolean)
        ' No lookups are needed, so this completes at once with True.
        return await Task.FromResult(true)
    End Function
End Class
