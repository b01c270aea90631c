Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Client

' Object
Partial Public Class LedgerCodeViewModel
    Inherits RecordCardBaseViewModel(Of LedgerCodeModel)
    Sub New()
        ' This creates a view model with no root or parent that builds the complex form.
        MyClass.New(Nothing, Nothing, True)
    End Sub

    'Note if your model only allows a simple ViewModel creating a Complex ViewModel will cause a cicular reference 
    'loop issue that could lead to a throw being called when the mmistake is made and a ViewModel is created with 
    'ComplexViewModel set to true
    Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        ' Root, parent and the complex flag are set before InitialiseViewModel, so initialisation
        ' runs with them in place.
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        MyBase.InitialiseViewModel()
    End Sub

    Protected Overrides Function SetLookupValues() As Boolean
        ' Children should implement this method and set the lookup tables if used
        Return True
    End Function

    ''' <summary>
    ''' Clear the dependency lists
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
    End Sub

    ''' <summary>
    ''' This method is called to set the record ID if it is not supplied during the GetItemAsync method
    ''' call.
    ''' </summary>
    ''' <param name="ID">The ID of the record to be loaded</param>
    Public Overrides Sub SetRecordID(ID As Guid)
        ' This goes through the LedgerCode setter, so it has no effect until ItemModel exists.
        Me.LedgerCode = ID
    End Sub

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The parameterless overload reads ID, so ID must be stored before the call.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function


    ''' <summary>
    ''' This method is called by the Iform object to asynchronously the full model data
    ''' model is the responsibility of the individual classes
    ''' </summary>
    ''' <param name="IncludeDependantsMask">Description of which dependents to load as and or'd list of values</param>
    ''' <remarks>An IncludeDependantsMask of -1 is used to load all Dependants</remarks>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required the load is skipped and an empty reply is returned.
        ' UpdateRequiredAsync and LoadLookupsAsync run outside the Try, so their exceptions reach
        ' the caller.
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext
        ' Check if the lookup items have been loaded
        LookupsLoaded = Await LoadLookupsAsync()

        Try
            ' Call the pre-process function for the before get items
            BeforeGetItem()

            ' Use a using so the connection is closed automatically
            Dim response As ServerModelReplyContext(Of LedgerCodeModel)
            Using LedgerCodeProxy As New LedgerCodeProxy(UseMaster, False)
                ' Do the call to the WCF interface to read the data
                response = Await LedgerCodeProxy.GetLedgerCodeModelAsync(ID)
            End Using
            ' A server failure is passed back unchanged. A successful reply with no model is
            ' turned into a failure with a not-found message.
            If Not response.Success Then Return response.ToServerReplyContext
            If response.Model Is Nothing Then
                response.ResultInformation = ""
                response.Success = False
                response.ErrorContext = New ErrorContext($"LedgerCode with ID {ID} not found", "", "")
                Return response.ToServerReplyContext
            End If
            ' Set the values from the response
            ItemModel = response.Model
            Await LoadLinkedTablesAsync()
            ' Call the post=process function for the before get items
            Await AfterGetItemAsync()
            ' Flag that the View Model has been modified
            Modified = False
            Return response.ToServerReplyContext
        Catch ex As Exception
            ' Any exception inside the load becomes a failed reply instead of being thrown.
            Return New ServerReplyContext With {.Success = False, .ErrorContext = New ErrorContext(ex, "")}
        End Try
    End Function

    ''' <summary>
    ''' This method is called to get the lookup items from the server
    ''' </summary>
    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        Try
            ' Use a using so the connection is closed automatically
            Dim LKResponse As ServerLKModelReplyContext(Of LKLedgerCodeModel)
            ' The lookup row is fetched only once. Later calls return an empty reply and keep the
            ' cached row.
            If LKViewModel Is Nothing Then
                Using LedgerCodeProxy As New LedgerCodeProxy(UseMaster, False)
                    ' Do the call to the WCF interface to read the data
                    LKResponse = Await LedgerCodeProxy.LedgerCodeLookupItemAsync(ID)
                    If Not LKResponse.Success Then Return LKResponse

                    ' Set the values from the response
                    LKViewModel = New LKLedgerCodeViewModel With {.LKLedgerCodeModel = LKResponse.Model}
                    Await LoadLookupsAsync()
                    Return LKResponse
                End Using
            End If

            Return New ServerReplyContext
        Catch ex As Exception
            Return New ServerReplyContext With {.Success = False, .ErrorContext = New ErrorContext(ex, "")}
        End Try
    End Function

    ''' <summary>
    ''' This method is called to load the linked tables. For example this can be overridden to load tables that can be
    ''' checked out and edited by the user.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' This view model has no linked tables, so it always succeeds.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    ''' <summary>
    ''' This method is called by the Iform interface to send contents of the View Model to the SQL Server
    ''' </summary>
    ''' <returns>A ServerReplyContext object with or without errors populated</returns>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' There is no Try here, so exceptions from the proxy or hooks reach the caller. Each
        ' failed step returns early and leaves Modified and the record's change state untouched.
        Dim response As ServerReplyContext

        ' Do update via Proxy
        '-------------------------------------------------
        response = Await BeforeUpdateProcessUserCodeAsync()
        If Not response.Success Then Return response


        Using LedgerCodeProxy As New LedgerCodeProxy(UseMaster, False)

            ' Update the Model
            '------------------------------------------------------
            If ItemModel.IsAddedOrModifiedOrDeleted Then
                response = Await BeforeUpdateUserCodeAsync()
                If Not response.Success Then Return response

                ' The stage count rises before the server call and the progress count after it,
                ' even when the call fails.
                UpdateStages += 1
                response = Await LedgerCodeProxy.UpdateLedgerCodeModelAsync(ItemModel)
                UpdateProgress += 1
                If Not response.Success Then Return response

                response = Await AfterUpdateUserCodeAsync()
                If Not response.Success Then Return response

                Modified = False
                ' TryCast gives Nothing when the shared lookup collection is of another type. The
                ' server sync still runs, but no local list is updated.
                Dim LKCollection As LKLedgerCodeViewModelCollection = TryCast(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKLedgerCodeViewModelCollection)
                Await UpdateLKDataAsync(LedgerCodeProxy, LKCollection)
                If LKCollection IsNot Nothing Then LKCollection.RefreshLookupList()
                RaisePropertyChanged("LKViewModel")

                ' Changes are accepted only after the lookup sync, because that sync reads
                ' WasAdded, WasModified and WasDeleted.
                ItemModel.AcceptAllChanges()
            End If
            ' With nothing to save, response still holds the successful pre-process reply, so the
            ' after-process hook runs anyway.
            If response.Success Then
                response = Await AfterUpdateProcessUserCodeAsync()
            End If
        End Using

        Return response

    End Function

    ''' <summary>
    ''' This method is used to send updates for the linked data to the LK table via WCF
    ''' </summary>
    ''' <returns></returns>
    Public Async Function UpdateLKDataAsync(LedgerCodeProxy As LedgerCodeProxy, LKLedgerCodeViewModelCollection As LKLedgerCodeViewModelCollection) As Task
        '-[Entity]-----------------------------------------
        If ItemModel.WasAddedOrModified Then
            ' The sync copy carries only code, description, reference, type and archive flag.
            Await LedgerCodeProxy.UpdateLedgerCodeToSyncAsync(True, New LedgerCodeModel With {
                .LedgerCode = Me.LedgerCode, .LedgerCodeDsc = Me.LedgerCodeDsc, .LedgerCodeRef = Me.LedgerCodeRef, .LedgerCodeType = Me.LedgerCodeType, .Archive = Me.Archive})

            If LKLedgerCodeViewModelCollection IsNot Nothing Then
                Dim LKResponse As ServerLKModelReplyContext(Of LKLedgerCodeModel) =
                    Await LedgerCodeProxy.LedgerCodeLookupItemAsync(LedgerCode)
                If LKResponse.Success AndAlso LKResponse.Model IsNot Nothing Then
                    Dim LK As LKLedgerCodeModel = LKResponse.Model
                    If ItemModel.WasAdded Then
                        ' Add the lookup item to the collection and make it current to prevent the ViewModel being reloaded
                        If LKLedgerCodeViewModelCollection.VMLK IsNot Nothing Then
                            Dim viewModel = New LKLedgerCodeViewModel With {.LKLedgerCodeModel = LK}
                            LKLedgerCodeViewModelCollection.VMLK.Add(viewModel)
                            Await LKLedgerCodeViewModelCollection.SetCurrentLKViewModelAsync(viewModel)
                        End If
                    Else
                        If LKLedgerCodeViewModelCollection IsNot Nothing AndAlso LKLedgerCodeViewModelCollection.VMLK IsNot Nothing Then
                            ' An edited record replaces the model of the row with the same key. If
                            ' no row matches, the list is left unchanged.
                            Dim oldRecord = LKLedgerCodeViewModelCollection.VMLK.Where(Function(r) r.LKLedgerCodeModel.LedgerCode = ItemModel.LedgerCode).FirstOrDefault
                            If oldRecord IsNot Nothing Then oldRecord.LKLedgerCodeModel = LK
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            Dim currentSelected As LKLedgerCodeViewModel = Nothing
            If LKLedgerCodeViewModelCollection IsNot Nothing Then
                ' For a delete, the local list is updated before the server sync runs.
                currentSelected = LKLedgerCodeViewModelCollection.VMLK.Where(AddressOf CurrentVM).FirstOrDefault()
                LKLedgerCodeViewModelCollection.VMLK.Remove(currentSelected)
                ' If the filtered list is now empty the current row is cleared. Otherwise the
                ' selection is reset to no row.
                If LKLedgerCodeViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKLedgerCodeViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKLedgerCodeViewModelCollection.SetSelectedAsync(-1)
                End If
            End If

            Await LedgerCodeProxy.DeleteLedgerCodeToSyncAsync(True, LedgerCode)
        End If
    End Function

    ''' <summary>
    ''' This matches a lookup row to the loaded record by key.
    ''' </summary>
    Private Function CurrentVM(ByVal VM As LKLedgerCodeViewModel) As Boolean
        Return VM.LKLedgerCodeModel.LedgerCode = Me.ItemModel.LedgerCode
    End Function
    ''' <summary>
    ''' This method is used to send updates for the linked data to the LK table via WCF
    ''' </summary>
    ''' <returns></returns>
    Public Async Function UpdateLKDataAsync(LedgerCodeProxy As LedgerCodeProxy) As Task
        '-[Entity]-----------------------------------------
        If ItemModel.WasAddedOrModified Then
            Await LedgerCodeProxy.UpdateLedgerCodeToSyncAsync(True, New LedgerCodeModel With {
                .LedgerCode = Me.LedgerCode, .LedgerCodeDsc = Me.LedgerCodeDsc, .LedgerCodeRef = Me.LedgerCodeRef, .LedgerCodeType = Me.LedgerCodeType, .Archive = Me.Archive})
        ElseIf ItemModel.WasDeleted Then
            Await LedgerCodeProxy.DeleteLedgerCodeToSyncAsync(True, LedgerCode)
        End If
    End Function

#Region "Value Modifed Event Handlers"

#End Region

    ''' <summary>
    ''' This method is called to ensure any linked data is loaded into lookup collections etc
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' There are no lookups to load, so this always reports success.
        MyBase.LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

    ''' <summary>
    ''' This method is called when the IForm is used to add data to the model, this sets the 
    ''' default values for the fields
    ''' </summary>
    Public Overrides Async Function SetDefaultsAsync() As Task(Of Boolean)
        ' New records default to Income. The base defaults run after this assignment.
        Me.LedgerCodeType = CInt(LedgerCodeModel.LedgerCodeTypeEnum.Income)

        Return Await MyBase.SetDefaultsAsync()
    End Function

End Class
