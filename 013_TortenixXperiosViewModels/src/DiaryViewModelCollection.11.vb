' Fetches diary records from the server, filtered by group member, register key, school or task
' result, and loads them into this collection. Every method follows the same sequence: it builds a
' new DiaryProxy with the collection's UseMaster setting, awaits the filtered list, and passes
' that reply to LoadListAsync. It then loads lookups unless IsDependancyViewModel is set, and
' returns the server reply to the caller.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DiaryViewModelCollection
    Inherits ListBaseViewModelCollection(Of DiaryViewModel)

#Region " Public Methods & Shared Methods "

    ''' <summary>
    ''' ClearList is passed unchanged to LoadListAsync, and the raw reply is still returned after
    ''' loading so the caller can inspect it.
    ''' </summary>
    Public Async Function GetItemsByGroupMemberIDAsync(ByVal GroupMemberID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        Dim returnData As ServerModelListReplyContext(Of DiaryModel) = Await New DiaryProxy(Me.UseMaster, False).GetDiaryModelListByGroupMemberIDAsync(GroupMemberID)

        ' The items are loaded before the lookups, so LookupsLoaded is assigned only after the
        ' list is in place.
        Await LoadListAsync(returnData, ClearList)

        ' When IsDependancyViewModel is true, lookups are skipped and LookupsLoaded keeps its
        ' previous value.
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return returnData
    End Function

    Public Async Function GetItemsByRegisterKeyAsync(ByVal RegisterKey As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        Dim returnData As ServerModelListReplyContext(Of DiaryModel) = Await New DiaryProxy(Me.UseMaster, False).GetDiaryModelListByRegisterKeyAsync(RegisterKey)

        Await LoadListAsync(returnData, ClearList)

        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return returnData
    End Function

    Public Async Function GetItemsBySchoolIDAsync(ByVal SchoolID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        Dim returnData As ServerModelListReplyContext(Of DiaryModel) = Await New DiaryProxy(Me.UseMaster, False).GetDiaryModelListBySchoolIDAsync(SchoolID)

        Await LoadListAsync(returnData, ClearList)

        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return returnData
    End Function

    Public Async Function GetItemsByTaskResultAsync(ByVal TaskResult As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DiaryModel))

        ' Only this proxy call differs from the sibling methods.
        Dim returnData As ServerModelListReplyContext(Of DiaryModel) = Await New DiaryProxy(Me.UseMaster, False).GetDiaryModelListByTaskResultAsync(TaskResult)

        Await LoadListAsync(returnData, ClearList)

        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return returnData
    End Function

#End Region

End Class
