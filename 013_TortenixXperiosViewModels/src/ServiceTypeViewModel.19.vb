' Loads one service type record into the view model. Lookups are refreshed first, then the model
' is fetched through ServiceTypeProxy, and then the dependant report periods chosen by the include
' mask are loaded. GetItemAsync stores the mask in shared state that LoadLinkedTablesAsync reads
' later, so the mask must be set before the linked tables load. GetLookupItemAsync fetches a
' lighter lookup model once and caches it.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ServiceTypeViewModel

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask

        'Load Lookups
        If Await UpdateRequiredAsync() = False Then
            ' When no update is required, an empty reply is returned and nothing is fetched.
            Return New ServerReplyContext
        Else
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        BeforeGetItem()

        'Get Item
        Dim Reply = Await New ServiceTypeProxy(UseMaster, False).GetServiceTypeModelAsync(Me.ID, Me.IncludeDependantsMask)
        If Reply.Success Then
            ' A successful call that returns no model is turned into a not-found failure.
            If Reply.Model Is Nothing Then
                Reply.ResultInformation = ""
                Reply.Success = False
                Reply.ErrorContext = New ErrorContext(String.Format("ServiceType with ID {0} not found", Me.ID), "", "")
                Return Reply.ToServerReplyContext()
            Else

                Me.ItemModel = Reply.Model

                Await LoadLinkedTablesAsync()

                Await AfterGetItemAsync()
                ' This is reset last so that the linked-table loading and AfterGetItemAsync do not
                ' leave the item marked as modified.
                Modified = False

            End If
        End If

        Return Reply.ToServerReplyContext
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)

        ' If a lookup model is already cached, nothing is fetched again and an empty reply is
        ' returned.
        If LKViewModel IsNot Nothing Then Return New ServerReplyContext

        Using proxy As New ServiceTypeProxy(UseMaster, False)
            Dim Reply = Await proxy.ServiceTypeLookupItemAsync(ID)
            If Reply.Success Then
                LKViewModel = New LKServiceTypeViewModel With {.LKServiceTypeModel = Reply.Model}
                Await LoadLookupsAsync()
            End If

            Return Reply
        End Using

    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' Bit 1 of the mask selects report periods, so a mask of 3 includes them and a mask of 2
        ' does not.
        If (IncludeDependantsMask And 1) <> 0 Then
            Await ReportPeriodViewModelCollection.LoadDependantListAsync(ItemModel.ReportPeriodModels)
            ReportPeriodViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Current)
        End If

        Return Await Task.FromResult(New ServerReplyContext)
    End Function


End Class
