Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ApplicationLineViewModel




    ''' <summary>
    ''' Get the item using the current ApplicationLine property 
    ''' </summary>
    ''' <param name="IncludeDependantsMask">Binary Mask to determine which depandent Child/1-1 ViewModels should be loaded.</param>
    ''' <returns>Success status of data save operation.</returns>
    ''' <remarks>Raises BeforeGetItem Method prior to saving, AfterGetItem after retrieving data and base ViewModel Methods and Functions.</remarks>
    Public Overloads Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        'Return the base class funciton implementation result.
        Return Await GetItemAsync(Me.ApplicationLine, IncludeDependantsMask)
    End Function


    ''' <summary>
    ''' Get the item passed using parameter ID.
    ''' </summary>
    ''' <param name="ID">The ID of the Record to be Retrieved and Loaded</param>
    ''' <param name="IncludeDependantsMask">Binary Mask to determine which depandent Child/1-1 ViewModels should be loaded.</param>
    ''' <returns>Success status of data save operation.</returns>
    ''' <remarks>Raises BeforeGetItem Method prior to saving, AfterGetItem after retrieving data and base ViewModel Methods and Functions.</remarks>
    Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stored on the instance because GetLinkedTablesAsync and LoadLinkedTablesAsync read
        ' Me.IncludeDependantsMask, so they use the same mask as this fetch.
        Me.IncludeDependantsMask = IncludeDependantsMask


        If (Await Me.UpdateRequiredAsync()) = False Then
            'Don't bother to update if there is no difference
            'Flag the result as successful
            Return New ServerReplyContext()
        End If

        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        'Raise event to cancel or modify Get details 
        Me.BeforeGetItem()

        ' The mask is sent to the service so that it returns the dependants the flags select.
        Dim ServerReply As ServerModelReplyContext(Of ApplicationLineModel) = Await New ApplicationLineProxy(Me.UseMaster, False).GetApplicationLineModelAsync(ID, Me.IncludeDependantsMask)

        ' A failed reply is returned as it is, leaving ItemModel and Modified unchanged.
        If ServerReply.Success Then

            'Load the record into the model if a record is returned
            If ServerReply.Model Is Nothing Then
                ' A successful reply with no model means the record is missing, so it is
                ' turned into a failure whose message includes the requested ID. The current
                ' ItemModel is kept.
                ServerReply.ResultInformation = ""
                ServerReply.Success = False
                ServerReply.ErrorContext = New ErrorContext($"ApplicationLine with ID {ID} not found", "", "")
                Return ServerReply.ToServerReplyContext
            Else
                ' ItemModel must be set first, because LoadLinkedTablesAsync reads its
                ' ApplicationLineContactConsentModels.
                Me.ItemModel = ServerReply.Model

                'Load any Linked 1-1 and 1-* tables, (populates related model and lookup-name properties)
                Await Me.LoadLinkedTablesAsync()

                ' The after hook runs before Modified is cleared, so changes it makes are not
                ' counted as user edits.
                Await Me.AfterGetItemAsync()

                'No changes exist
                Me.Modified = False

            End If
        End If

        'Return Success Status
        Return ServerReply.ToServerReplyContext
    End Function


    ''' <summary>
    ''' Load child/linked ViewModels
    ''' </summary>
    ''' <returns>Success status of operation.</returns>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        'Load Lookups for all descendant ViewModels
        If Me.IncludeDependantsMask And ApplicationLineDependantEnum.ApplicationLineContactConsentModel Then
            Await Me.ApplicationLineContactConsentViewModelCollection.LoadLookupsAsync
            Await Me.ApplicationLineContactConsentViewModelCollection.InitialiseDataloadAsync

            'Get ChildRecords.
            Using ServerReply As ServerModelListReplyContext(Of ApplicationLineContactConsentModel) = Await Me.ApplicationLineContactConsentViewModelCollection.GetItemsByApplicationLineAsync(Me.ApplicationLine)

                ' On failure the error is shown and the method returns before the model's
                ' consent list is replaced, so the previous list stays.
                If ServerReply.Success = False Then
                    BaseViewModel.DisplayErrorMessage("Get child ApplicationLineContactConsent records", ServerReply.ErrorContext, Nothing)
                    Return ServerReply.ToServerReplyContext()
                End If

                'Load loaded models into ApplicationLineModel.
                Me.ItemModel.ApplicationLineContactConsentModels = ServerReply.ModelList
            End Using
        End If

        Return Await Task.FromResult(New ServerReplyContext())
    End Function


    ''' <summary>
    ''' Load Any Dependants
    ''' </summary>
    ''' <returns>Success status.</returns>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Uses the same ApplicationLineContactConsentModel bit as GetLinkedTablesAsync. When the bit is clear, the
        ' consent collection is not touched.
        If Me.IncludeDependantsMask And ApplicationLineDependantEnum.ApplicationLineContactConsentModel Then
            Await Me.ApplicationLineContactConsentViewModelCollection.LoadDependantListAsync(Me.ItemModel.ApplicationLineContactConsentModels)
        End If

        'Return Success.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function


    ''' <summary>
    ''' Save ApplicationLine data via ApplicationLineProvider UpdateApplicationLine Web API call.
    ''' </summary>
    ''' <returns>Success state of operation</returns>
    Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' The before-update hook can veto the save. Its failing reply is returned without
        ' calling the server.
        Dim ServerReply As ServerReplyContext = Await Me.BeforeUpdateUserCodeAsync()

        'Check if save can continue
        If ServerReply.Success Then

            'Execute Update on remote server
            ServerReply = Await New ApplicationLineProxy(Me.UseMaster, False).UpdateApplicationLineModelAsync(Me.ItemModel)

            'The state is no longer modified 
            If ServerReply.Success Then
                ' Modified is cleared only when both the server update and the after hook
                ' succeed. If the hook fails, the item stays flagged even though the server
                ' has already saved it.
                ServerReply = Await Me.AfterUpdateUserCodeAsync()
                If ServerReply.Success Then
                    Me.Modified = False
                End If
            End If
        End If

        'Return Success State of save
        Return ServerReply
    End Function

End Class
