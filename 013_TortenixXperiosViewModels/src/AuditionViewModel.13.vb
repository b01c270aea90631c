' Loads one audition record through AuditionProxy and fills its child collections. GetItemAsync
' stores the dependants mask, skips the fetch when no update is required, loads lookups and
' fetches the model. It then calls LoadLinkedTablesAsync, which reads that mask and the fetched
' ItemModel, so both must be set first. GetLookupItemAsync fetches a lighter lookup model once and
' reuses it afterwards.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class AuditionViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel

#Region "Base Overrides"

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is needed, a new default reply is returned and ItemModel is left
        ' unchanged.
        If Not Await UpdateRequiredAsync() Then
            Return New ServerReplyContext
        End If

        LookupsLoaded = Await LoadLookupsAsync()

        'Get from DB
        BeforeGetItem()
        Dim Proxy As New AuditionProxy(Me.UseMaster, False)
        Dim ItemReplyContext As ServerModelReplyContext(Of AuditionModel) = Await Proxy.GetAuditionModelAsync(Me.ID, Me.IncludeDependantsMask)
        If ItemReplyContext.Success Then
            ' A successful call with no model means the ID matched nothing, so it is turned into a
            ' failed reply carrying a not-found error, and callers handle it like any other
            ' failure.
            If ItemReplyContext.Model Is Nothing Then
                ItemReplyContext.ResultInformation = ""
                ItemReplyContext.Success = False
                ItemReplyContext.ErrorContext = New Core.ErrorContext(
                    String.Format("Audition with ID {0} not found", Me.ID), "", "")
                Return ItemReplyContext.ToServerReplyContext
            End If
            Me.ItemModel = ItemReplyContext.Model

            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            ' This runs after the dependant loads and the after-load hook, so any Modified flag
            ' they set while loading is cleared.
            Me.Modified = False
        End If
        Return ItemReplyContext.ToServerReplyContext
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' The lookup model is fetched only while LKViewModel is unset. Later calls return a new
        ' default reply without contacting the server.
        If LKViewModel Is Nothing Then
            Using Proxy As New AuditionProxy(Me.UseMaster, False)
                Dim ReplyContext As ServerLKModelReplyContext(Of LKAuditionModel) = Await Proxy.AuditionLookupItemAsync(Me.ID)

                If ReplyContext.Success Then
                    LKViewModel = New LKAuditionViewModel With {.LKAuditionModel = ReplyContext.Model}
                    Await LoadLookupsAsync()
                End If

                ' This is returned whether or not the call succeeded. On failure LKViewModel stays
                ' unset, so the next call fetches again.
                Return ReplyContext
            End Using
        End If

        Return New ServerReplyContext
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        'Get dependants
        If (Me.IncludeDependantsMask And 1) <> 0 Then
            Await Me.AuditionSubjectViewModelCollection.LoadDependantListAsync(Me.ItemModel.AuditionSubjectModels)
            Me.AuditionSubjectViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.KeepCurrent)
        End If

        If (Me.IncludeDependantsMask And 2) <> 0 Then
            Await Me.AuditionGenreViewModelCollection.LoadDependantListAsync(Me.ItemModel.AuditionGenreModels)
            Me.AuditionGenreViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.KeepCurrent)
        End If

        If (Me.IncludeDependantsMask And 4) <> 0 Then
            Await Me.AuditionExamBoardViewModelCollection.LoadDependantListAsync(Me.ItemModel.AuditionExamBoardModels)
            Me.AuditionExamBoardViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.KeepCurrent)
        End If

        If (Me.IncludeDependantsMask And 8) <> 0 Then
            Await Me.AuditionTimeSlotViewModelCollection.LoadDependantListAsync(Me.ItemModel.AuditionTimeSlotModels)
            Me.AuditionTimeSlotViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.KeepCurrent)
        End If

        If (Me.IncludeDependantsMask And 16) <> 0 Then
            Await Me.AuditionItemViewModelCollection.LoadDependantListAsync(Me.ItemModel.AuditionItemModels)
            Me.AuditionItemViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.KeepCurrent)
        End If

        'Return success
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

#End Region

End Class
