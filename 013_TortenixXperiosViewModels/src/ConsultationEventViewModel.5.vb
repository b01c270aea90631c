' Loads one consultation event and its dependant lists into the view model through
' ConsultationEventProxy. GetItemAsync checks access, loads lookups, clears state, fetches the
' model, then fills the collections chosen by IncludeDependantsMask before the after-load hook and
' clearing Modified. GetLookupItemAsync builds the lightweight LK view model once and reuses it.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK


Partial Public Class ConsultationEventViewModel

#Region "Loading Functions"

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Kept on the instance because LoadLinkedTablesAsync reads the mask later instead of
        ' taking it as a parameter.
        Me.IncludeDependantsMask = IncludeDependantsMask
        Dim ModelServerReplyContext As ServerModelReplyContext(Of ConsultationEventModel)

        'First Check that no User information is required and halt attempts to load the ItemModel if it is the set and the User logged in does not have AccessRights
        If Await UpdateRequiredAsync = False Then Return New ServerReplyContext

        'LoadLookupsAsync
        LookupsLoaded = Await LoadLookupsAsync
        BeforeGetItem() 'Clear collections and set control defaults
        ModelServerReplyContext = Await New ConsultationEventProxy(UseMaster, False).GetConsultationEventModelAsync(ID, Me.IncludeDependantsMask)

        If ModelServerReplyContext.Success Then

            'IF we are here then Load Succesful
            If ModelServerReplyContext.Model Is Nothing Then

                'ERROR, No records found
                ModelServerReplyContext.ResultInformation = $""
                ' A successful call that returns no model is turned into a failure carrying a
                ' not-found error.
                ModelServerReplyContext.Success = False
                ModelServerReplyContext.ErrorContext = New ErrorContext($"ConsultationEvent with ID {ID} not found", "", "")

                Return ModelServerReplyContext.ToServerReplyContext

            End If

            ItemModel = ModelServerReplyContext.Model
            ' Must come after the ItemModel assignment, since the dependant lists are read from
            ' ItemModel.
            Await LoadLinkedTablesAsync()

            Await AfterGetItemAsync()
            ' Cleared last so the loading steps themselves don't leave the item marked as edited.
            Modified = False

        End If

        Return ModelServerReplyContext.ToServerReplyContext

    End Function


    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)

        ' Only fetched while no LK view model exists; later calls return an empty reply without
        ' using the proxy.
        If LKViewModel Is Nothing Then

            Dim ModelServerReplyContext As ServerLKModelReplyContext(Of LKConsultationEventModel)
            Using LKPRoxy As New ConsultationEventProxy(UseMaster, False)

                ModelServerReplyContext = Await LKPRoxy.ConsultationEventLookupItemAsync(ID)

                If ModelServerReplyContext.Success Then

                    LKViewModel = New LKConsultationEventViewModel With {
                    .LKConsultationEventModel = ModelServerReplyContext.Model
                }

                    Await (LoadLookupsAsync) 'Some LK's may need to be interrogated

                End If

                ' On failure LKViewModel stays Nothing, so a later call tries again.
                Return ModelServerReplyContext

            End Using

        End If

        Return New ServerReplyContext

    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' Bit 1 selects service types and bit 2 sessions; mask 3 loads both, mask 2 only sessions.
        If (IncludeDependantsMask And 1) Then
            Await ConsultationEventServiceTypeViewModelCollection.LoadDependantListAsync(ItemModel.ConsultationEventServiceTypeModels)
            ConsultationEventServiceTypeViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.KeepCurrent)
        End If

        If (IncludeDependantsMask And 2) Then
            Await ConsultationEventSessionViewModelCollection.LoadDependantListAsync(ItemModel.ConsultationEventSessionModels)
            ConsultationEventSessionViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.KeepCurrent)
        End If

        ' Gives an empty reply; results from the collection loads aren't passed back.
        Return Await Task.FromResult(New ServerReplyContext)

    End Function


#End Region

End Class
