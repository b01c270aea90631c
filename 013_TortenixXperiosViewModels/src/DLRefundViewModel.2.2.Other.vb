Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLRefundViewModel
    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim ServerReplyContext As New ServerReplyContext
        ' Attached view models never read; the refusal is returned as a display message, not
        ' thrown.
        If Attached Then
            ServerReplyContext.DisplayMessages.Add(New DisplayMessage(Me.ItemTypeDsc, "ba-DLR786", "Can only read data for a Detached ViewModel"))
            Return ServerReplyContext
        End If
        ' In design mode an empty reply is returned with no ReplyModel.
        If Bootstrapper.IsDesignMode Then

        ElseIf ID = Nothing Then 'we might have ID supplied by the LK view model
            ServerReplyContext.ReplyModel = ItemModel
        Else
            Await GetItemAsync(ID, IncludeDependantsMask)
            ServerReplyContext.ReplyModel = ItemModel
        End If

        Return ServerReplyContext
    End Function

    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' IsLoading stays set while the model is swapped and LinkedInit runs.
        IsLoading = True

        ' When the same TransID is already loaded, it is reused. Otherwise a new lookup view model
        ' replaces the old one and supplies the model.
        If ItemModel IsNot Nothing AndAlso CType(ItemModel, DLRefundModel).TransID = ID Then
            'already loaded
        Else
            LKViewModel = New LKDLRefundViewModel
            ItemModel = Await (CType(LKViewModel, LKDLRefundViewModel)).LoadLKItem(ID)

        End If

        LinkedInit(IncludeDependantsMask)

        IsLoading = False
        ' Lines are loaded by the requested ID after IsLoading is cleared. A failure here returns
        ' early, so linked tables and load-complete actions are skipped.
        Dim ReplyContext = Await DLRefundLineViewModelCollection.LoadAsync(ID)

        If Not ReplyContext.OK Then

            Return ReplyContext

        End If
        Dim ServerReplyContext = Await LoadLinkedTablesAsync()
        If Not ServerReplyContext.OK Then Return ServerReplyContext

        ' ActionsLoadComplete fires only after the lines and linked tables have both loaded
        ' successfully.
        ServerReplyContext.ReplyModel = ItemModel
        'fire any actions linked to loadcomplete
        ActionsLoadComplete()

        Return ServerReplyContext

    End Function
    ''' <summary>
    ''' Saves the data to the database server
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim BOOutput As New BOOutput
    End Function

    Public Async Function UpdateLKDataAsync(ByVal DLRefundProxy As DLRefundProxy) As Task
        Dim TbDLRefundModel As New TbDLRefundModel
        Dim TbDLRefundLineModel As New TbDLRefundLineModel
    End Function

End Class
