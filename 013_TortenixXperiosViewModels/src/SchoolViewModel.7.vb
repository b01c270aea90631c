Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' ViewModel for the School Model
''' </summary>
Partial Public Class SchoolViewModel
    Implements IContactTypeViewModel

    Implements IActivityClientViewModel


    ''' <summary>
    ''' The mask is stored first because LoadLinkedTablesAsync reads it later. Bit 1 loads
    ''' contacts, 2 rooms and 4 subsidies, so 5 loads contacts and subsidies.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        'Set this to flag dependants to be loaded.
        Me.IncludeDependantsMask = IncludeDependantsMask

        If Await Me.UpdateRequiredAsync = False Then

            ' Nothing is fetched and ItemModel is left as it is.
            Return New ServerReplyContext

        End If


        'Ensure that the lookups have been loaded.
        Me.LookupsLoaded = Await Me.LoadLookupsAsync()


        'Then process them into thier respective lists.
        '(overridable, by default does nothing).
        Me.BeforeGetItem()

        Dim serverReply = Await New SchoolProxy(Me.UseMaster).GetSchoolModelAsync(Me.ID, Me.IncludeDependantsMask, Me.IncludeContact)

        'Before loading the model, check for success on the destination model.
        If serverReply.Success Then

            'Check that something was returned.
            If serverReply.Model Is Nothing Then

                ' A successful reply with no model becomes a failure, so callers never see
                ' success with nothing loaded; ItemModel keeps its previous value.
                serverReply.ResultInformation = ""
                serverReply.Success = False
                serverReply.ErrorContext = New ErrorContext(String.Format("School with ID {0} not found", Me.ID), "", "")
                Return serverReply.ToServerReplyContext

            End If

            ' ItemModel must be set before LoadLinkedTablesAsync, which reads its dependant
            ' lists.
            Me.ItemModel = serverReply.Model

            'Then process any linked tables for this model (overridable, by default does nothing).
            Await Me.LoadLinkedTablesAsync()

            'Run the afterGetItemAsync.
            Await Me.AfterGetItemAsync()

            'Clear the flags.
            Me.Modified = False

        End If

        ' On failure the reply passes through unchanged, and ItemModel and Modified are not
        ' touched.
        Return serverReply.ToServerReplyContext

    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)

        Dim serverReply As ServerLKModelReplyContext(Of LKSchoolModel)

        ' The lookup is fetched only once; later calls return an empty reply without going to
        ' the server.
        If Me.LKViewModel Is Nothing Then

            Using lkProxy As New SchoolProxy(Me.UseMaster)

                serverReply = Await lkProxy.SchoolLookupItemAsync(Me.ID)

            End Using

            ' On failure LKViewModel stays Nothing, so the next call fetches again.
            If serverReply.Success = True Then

                Me.LKViewModel = New LKSchoolViewModel With {.LKSchoolModel = serverReply.Model}

                'Now ensure that the lookups have been loaded for it particularly.
                Await Me.LoadLookupsAsync()

            End If

            Return serverReply

        End If

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Loads any linked tables that are associated with this model after a successful GetItem.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        'Load the dependants for the Contact Associations in the ContactAssociationViewModelCollection.
        If (Me.IncludeDependantsMask And 1) Then
            ' Any nonzero result of the bit test counts as True.
            Await Me.ContactAssociationViewModelCollection.LoadDependantListAsync(Me.ItemModel.ContactAssociationModels)
            Me.ContactAssociationViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.KeepCurrent)
        End If

        If (Me.IncludeDependantsMask And 2) Then
            Await Me.VenueRoomViewModelCollection.LoadDependantListAsync(Me.ItemModel.VenueRoomModels)
            Me.VenueRoomViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.KeepCurrent)
        End If

        If (Me.IncludeDependantsMask And 4) Then
            Await Me.SubsidyViewModelCollection.LoadDependantListAsync(Me.ItemModel.SubsidyModels)
            Me.SubsidyViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.KeepCurrent)
        End If

        Return Await Task.FromResult(New ServerReplyContext)

    End Function

End Class
