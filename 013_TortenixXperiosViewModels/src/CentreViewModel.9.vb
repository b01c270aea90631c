' Loads, looks up and saves one centre record through a CentreProxy, keeping its venue-room view
' models and lookup view models in step. GetItemAsync fetches the model, fills venue rooms through
' LoadLinkedTablesAsync when the dependants mask asks for them, then runs AfterGetItemAsync before
' clearing Modified. SaveDataAsync wraps the proxy update in user-code hooks that can each stop
' the save with an unsuccessful context. After a successful save, lookup data for the centre and
' its filtered venue rooms is refreshed before the model accepts its changes.
#Region "Imports"
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ViewModels.XperiosViewModel
Imports Tortenix.Xperios.Models
#End Region

Partial Public Class CentreViewModel
    Implements IContactTypeViewModel
    Implements IActivityClientViewModel


#Region "Methods"

#Region "Methods: Overrides - Model I/O"

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = Nothing) As Task(Of ServerReplyContext)
        ' Kept on the instance because LoadLinkedTablesAsync reads it later; an omitted argument
        ' gives 0, which loads no dependants.
        Me.IncludeDependantsMask = IncludeDependantsMask

        Dim blnUpdateOK = Await UpdateRequiredAsync()
        ' Returns a fresh context without touching the server or the current model.
        If blnUpdateOK = False Then
            Return New ServerReplyContext
        End If

        LookupsLoaded = Await LoadLookupsAsync()

        Me.BeforeGetItem()

        Dim Proxy As New CentreProxy(UseMaster, False)

        Dim StageResultContext = Await Proxy.GetCentreModelAsync(ID, Me.IncludeDependantsMask, IncludeContact)

        ' On failure ItemModel keeps its previous value and the proxy's context is returned
        ' unchanged.
        If Not StageResultContext.Success Then GoTo ExitFunction

        ' A successful call with no model becomes a failure, e.g. ID 42 gives "Centre with ID 42
        ' not found".
        If StageResultContext.Model Is Nothing Then
            StageResultContext.ResultInformation = ""
            StageResultContext.Success = False
            StageResultContext.ErrorContext = New ErrorContext($"Centre with ID {ID} not found", "", "")
            Return StageResultContext.ToServerReplyContext
        End If

        ItemModel = StageResultContext.Model

        Await LoadLinkedTablesAsync()

        Await Me.AfterGetItemAsync

        ' Cleared after linked tables and AfterGetItemAsync run, so anything they set on Modified
        ' is reset.
        Modified = False

ExitFunction:

        Return StageResultContext.ToServerReplyContext
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        Dim ModelContext As ServerLKModelReplyContext(Of LKCentreModel)

        ' The lookup is fetched only once; later calls return a new context without a server call.
        If LKViewModel Is Nothing Then
            Using Proxy As New CentreProxy(UseMaster, False)

                ModelContext = Await Proxy.CentreLookupItemAsync(ID)
                If Not ModelContext.Success Then GoTo ExitFunction

                LKViewModel = New LKCentreViewModel With {.LKCentreModel = ModelContext.Model}

                Await LoadLookupsAsync()

ExitFunction:

                Return ModelContext
            End Using
        Else
            Return New ServerReplyContext
        End If
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync _
    As Task(Of ServerReplyContext)

        'load Dependant Tables
        If IncludeDependantsMask And CentreDependantEnum.VenueRoomModel Then
            ' Reached when the VenueRoomModel bit is set in the mask.
            Await VenueRoomViewModelCollection.LoadDependantListAsync(ItemModel.VenueRoomModels)
            VenueRoomViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.ApplyFilter)
        End If

        ' Always returns an empty context, whether or not venue rooms were loaded.
        Return Await Task.FromResult(New ServerReplyContext)

    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim StageResultContext As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()

        If StageResultContext.Success = True Then
            Dim Proxy As New CentreProxy(UseMaster, False)

            ' For an unchanged model no update is sent and the earlier context passes through to
            ' the after-process hook.
            If Me.ItemModel.IsAddedOrModifiedOrDeleted Then
                StageResultContext = Await BeforeUpdateUserCodeAsync()
                If Not StageResultContext.Success Then Return StageResultContext

                UpdateStages += 1

                StageResultContext = Await Proxy.UpdateCentreModelAsync(ItemModel)
                UpdateProgress += 1

                'execute at end 
                If StageResultContext.Success = True Then
                    StageResultContext = Await AfterUpdateUserCodeAsync()

                    If StageResultContext.Success = True Then
                        Modified = False

                        'refresh LK stuff
                        Dim LKViewModelCollection As LKCentreViewModelCollection = Nothing
                        ' The console's lookup collection is used only when it holds centres;
                        ' otherwise Nothing is passed on and no list refresh happens.
                        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKCentreViewModelCollection _
                            Then LKViewModelCollection = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection

                        Await UpdateLKDataAsync(Proxy, LKViewModelCollection)

                        If LKViewModelCollection IsNot Nothing Then
                            LKViewModelCollection.RefreshLookupList()
                        End If

                        Dim VenueRoomProxy As New VenueRoomProxy(UseMaster, False)
                        ' Only rooms in the filtered list that have a model get their lookup data
                        ' refreshed.
                        For Each mdl In VenueRoomViewModelCollection.VmFilteredList
                            If mdl.ItemModel Is Nothing Then Continue For
                            Await mdl.UpdateLKDataAsync(VenueRoomProxy)
                        Next

                        VenueRoomViewModelCollection.RefreshDependantList()

                        RaisePropertyChanged(NameOf(LKViewModel))

                        ' Accepting changes comes last, after every lookup refresh.
                        ItemModel.AcceptAllChanges()
                    End If
                End If

            End If

            ' Reached when there was nothing to save or the full update chain succeeded.
            If StageResultContext.Success Then
                StageResultContext = Await AfterUpdateProcessUserCodeAsync()
            End If
        End If

        Return StageResultContext
    End Function

#End Region

#End Region


End Class
