Imports Tortenix.XperiosViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Models
Imports Tortenix.XperiosUICore
Imports Tortenix.XperiosUICore.Toolbars
Imports Tortenix.Xperios.Client.XperiosClient
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.XperiosUICore.Tabs
Imports System.Collections.Immutable

Partial Public Class StudyMemberViewModel
    Private m_WebLinkDetails_IsExpanded As Boolean
    Public Property WebLinkDetails_IsExpanded As Boolean
        Get
            Return m_WebLinkDetails_IsExpanded
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_WebLinkDetails_IsExpanded, value) Then
                RaisePropertyChanged("WebLinkDetails_IsExpanded")
                If value = True Then
                    Task.Run(AddressOf get_WebLinks)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Tab 1 loads the child collections only while WebLinkViewModelCollection is still Nothing.
    ''' Tab 0 and any other index do nothing.
    ''' </summary>
    Public Overrides Async Function TabIndexChangedAsync(NewTabIndex As Integer) As Task
        Select Case NewTabIndex
            Case 0
            Case 1
                If WebLinkViewModelCollection Is Nothing Then
                    Await LoadChildDetailCollections(True)
                End If
        End Select

    End Function
    Public Async Function LoadStudyMemberItemsAsync(Optional ForceLoad As Boolean = False) As Task(Of ServerReplyContext)
        ' Without a loaded Study no items can be built. The no-primary-object error is returned
        ' without showing a message.
        If IsNothing(Study) Then Return Tortenix.Xperios.Core.Enumerations.PipelineErrors.NoPrimaryObjectLoadedError.ToServerReplyContext
        ' Each call replaces the collection, so earlier item view models are dropped and the
        ' totals are then taken from the new list.
        StudyMemberItemViewModelCollection = New StudyMemberItemViewModelCollection(Study.StudyMemberItemCollectionCreator, Me, ForceLoad)
        Dim lsrcItms = Await StudyMemberItemViewModelCollection.GetItems_ByMemberAsync(Me)
        If Not lsrcItms.Success Then
            BaseViewModel.DisplayErrorMessage("LoadAsync Study Member Items", lsrcItms)
        End If
        Return lsrcItms
    End Function

    Private Async Function LoadWebLinksAsync() As Task(Of ServerReplyContext)

        WebLinkViewModelCollection = New WebLinkViewModelCollection(ParentCollection.WebLinkCollectionCreator, Me, True)
        Dim lsrcItms = Await WebLinkViewModelCollection.GetItemsAsync(Nothing, Nothing, 0, "")
        If Not lsrcItms.Success Then
            BaseViewModel.DisplayErrorMessage("LoadAsync Web Links", lsrcItms)
        End If
        Return lsrcItms
    End Function
    Public Overrides Async Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        Dim src As ServerReplyContext
        ' After a new record is created, the base update code runs first, and child collections
        ' load only if it succeeded.
        If NewRecord_AfterCreate Then
            src = Await MyBase.AfterUpdateUserCodeAsync
            If src.Success Then src = Await LoadChildDetailCollections()
            If src.Success = True Then
                ' The new-record flag clears only once the view is in Update mode, so a failure or
                ' another mode leaves it set.
                If ViewMode = BaseModeEnum.Update Then
                    NewRecord_AfterCreate = False
                End If
                DefineMenuToolBar()
            End If
        Else
            ' An ordinary update skips the base call and the child reload and returns a fresh
            ' ServerReplyContext.
            UpdateUserCode_UpdatedBy = Client.CurrentUser.UserName
            NewRecord_AfterCreate = False
            ToolbarCoordinator.RefreshToolbarOnce()
            src = New ServerReplyContext
        End If

        Return src
    End Function

End Class
