' Loads one activity rate record from the server into this view model, along with the dependent
' collections chosen by a bit mask, and separately loads its lookup item. GetItemAsync stores the
' mask, exits early when no update is needed, loads lookups, calls BeforeGetItem and then fetches
' the model. On success it sets ItemModel, fills the linked tables, runs AfterGetItemAsync and
' clears Modified.
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.DataTypes
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core

Partial Public Class ActivityRateViewModel

    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stored on the instance because LoadLinkedTablesAsync reads the field, not this
        ' parameter.
        Me.IncludeDependantsMask = IncludeDependantsMask

        If Await UpdateRequiredAsync() = False Then
            Return New ServerReplyContext()
        End If

        LookupsLoaded = Await Me.LoadLookupsAsync

        BeforeGetItem()

        Dim ServerReply = Await (New ActivityRateProxy(UseMaster, False)).GetActivityRateModelAsync(ID, Me.IncludeDependantsMask)

        If (ServerReply.Success) Then

            ' A successful reply with no model becomes a failed not-found reply, and ItemModel
            ' keeps its previous value.
            If ServerReply.Model Is Nothing Then
                ServerReply.ResultInformation = ""
                ServerReply.Success = False
                ServerReply.ErrorContext = New ErrorContext($"ActivityRate with ID {Me.ID} not found", "", "")
                Return ServerReply.ToServerReplyContext
            End If

            Me.ItemModel = ServerReply.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            ' Cleared last, so any Modified set while the linked tables or AfterGetItemAsync ran
            ' is reset.
            Modified = False
        End If
        Return ServerReply.ToServerReplyContext

    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' Loads the lookup only once; while LKViewModel is set, calls return an empty reply, and a
        ' failed load leaves it Nothing so the next call retries.
        If LKViewModel Is Nothing Then

            Using proxy As New ActivityRateProxy(UseMaster, False)
                Dim ServerReply = Await proxy.ActivityRateLookupItemAsync(ID)
                If ServerReply.Success Then
                    LKViewModel = New LKActivityRateViewModel With {.LKActivityRateModel = ServerReply.Model}

                    Await Me.LoadLookupsAsync
                End If
                Return ServerReply
            End Using
        End If

        Return New ServerReplyContext
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' Bit 1 selects charges and bit 2 selects languages; for example, mask 3 loads both and
        ' mask 2 loads only languages.
        If (IncludeDependantsMask And 1) <> 0 Then
            Await Me.ActivityRateChargeViewModelCollection.LoadDependantListAsync(Me.ItemModel.ActivityRateChargeModels)
            Me.ActivityRateChargeViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.KeepCurrent)
        End If

        If (IncludeDependantsMask And 2) <> 0 Then
            Await Me.ActivityRateLanguageViewModelCollection.LoadDependantListAsync(Me.ItemModel.ActivityRateLanguageModels)
            Me.ActivityRateLanguageViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.KeepCurrent)
        End If

        Return Await Task.FromResult(New ServerReplyContext())

    End Function


End Class
