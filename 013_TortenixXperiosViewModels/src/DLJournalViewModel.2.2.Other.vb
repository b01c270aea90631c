Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels


Partial Public Class DLJournalViewModel

    ''' <summary>
    ''' This returns NoError without loading when property-change subscription is already set,
    ''' when in Browse mode, or when a lookup view model was passed in. Callers cannot tell a
    ''' skip from a completed load.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of Tortenix.Core.ServerReplyContext)

        '' Ensure
        If CBool(SubToPropertyChanges IsNot Nothing) Then Return New Tortenix.Core.ServerReplyContext(Tortenix.Core.TortenixServerReply.NoError)
        If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then Return New Tortenix.Core.ServerReplyContext(Tortenix.Core.TortenixServerReply.NoError)
        ' A supplied lookup view model counts as enough data, so no item is fetched for it.
        If Me.LKViewModel IsNot Nothing Then Return New Tortenix.Core.ServerReplyContext(Tortenix.Core.TortenixServerReply.NoError)

        '' Get Item
        Return Await GetItemAsync()

    End Function

    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Core.ServerReplyContext)

        '' Ensure
        If CBool(Not AllowDatabaseAccess) Then Return New Tortenix.Core.ServerReplyContext(Tortenix.Core.TortenixServerReply.NoError)
        ' A view model built with ComplexViewModel False cannot reload itself this way and
        ' gets ItemError rather than an exception.
        If CBool(Not Me.ComplexViewModel) Then Return New Tortenix.Core.ServerReplyContext(Tortenix.Core.TortenixServerReply.ItemError, "Invalid Operation")

        '' Set Get Mask
        If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal Then
            IncludeDependantsMask = 255
        End If

        '' Get Item
        Return Await MyBase.GetItemAsync(IncludeDependantsMask)

    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of Tortenix.Core.ServerReplyContext)

        '' Check if we are allowed to access the Database
        If CBool(Not AllowDatabaseAccess) Then Return New Tortenix.Core.ServerReplyContext(Tortenix.Core.TortenixServerReply.NoError)
        Return Await MyBase.LoadLinkedTablesAsync '' use .ExecAsyncTasks()

        '' LK collections are shared between many viewmodels.

    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of Tortenix.Core.ServerReplyContext)

        '' Ensure
        If CBool(Not AllowDatabaseAccess) Then Return New Tortenix.Core.ServerReplyContext(Tortenix.Core.TortenixServerReply.NoError)

        '' Save Data
        Return Await MyBase.SaveDataAsync()

    End Function

End Class
