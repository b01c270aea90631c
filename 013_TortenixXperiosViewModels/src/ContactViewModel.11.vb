' Loads, looks up and saves one contact through ContactProxy, keeping ItemModel, the lookup view
' model and the Modified flag in step with the server. GetItemAsync checks whether a reload is
' needed, loads lookups, fetches the model and then runs the linked-table and after-load hooks.
' SaveDataAsync wraps the proxy update in before and after user-code hooks, and on success
' refreshes the shared contact lookup list.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ContactViewModel
    Implements IActivityServiceViewModel

    Public Overrides Async Function GetItemAsync(ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of Core.ServerReplyContext)
        ' ID must be set first because the parameterless overload uses it for the proxy fetch.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of Core.ServerReplyContext)
        'Set the flags for the data dependants we wish to load
        Me.IncludeDependantsMask = IncludeDependantsMask
        'check if we need to update
        Dim bResult As Boolean = Await UpdateRequiredAsync()
        ' When no update is needed, ItemModel is left as it is and a fresh reply is returned
        ' without calling the proxy.
        If bResult = False Then Return New ServerReplyContext
        'Otherwise we need to load the lookups
        Dim oResult As Core.ServerModelReplyContext(Of ContactModel)
        'and then load the data
        Me.LookupsLoaded = Await Me.LoadLookupsAsync
        BeforeGetItem()
        Dim oDPC As New ContactProxy(UseMaster, False)
        oResult = Await oDPC.GetContactModelAsync(ID)
        If oResult.Success = True Then
            ' A successful call with no model means the ID matched nothing, so the reply is turned
            ' into a failure with a not-found message.
            If oResult.Model Is Nothing Then
                'We requested a specific record, so must get it!
                oResult.ResultInformation = ""
                oResult.Success = False
                oResult.ErrorContext = New ErrorContext(String.Format("Contact with ID {0} not found", ID), "", "")
                Return oResult.ToServerReplyContext
            End If
            ItemModel = oResult.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync
            ' This is cleared last so that values set during the after-load hooks do not leave the
            ' record marked as changed.
            Me.Modified = False
        End If
        Return oResult.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Retrieve a Lookup Version of the viewmodel
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Async Function GetLookupItemAsync() As System.Threading.Tasks.Task(Of Core.ServerReplyContext)
        ' The lookup is fetched only once. When LKViewModel already exists, a new reply is
        ' returned without contacting the server.
        If Me.LKViewModel Is Nothing Then
            Dim oResult As ServerLKModelReplyContext(Of LKContactModel)
            Using oDPC As New ContactProxy(UseMaster, False)
                oResult = Await oDPC.ContactLookupItemAsync(ID)
                If oResult.Success = True Then
                    LKViewModel = New LKContactViewModel() With {.LKContactModel = oResult.Model}
                    Await Me.LoadLookupsAsync
                End If
                Return oResult
            End Using
        End If
        Return New ServerReplyContext
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of Core.ServerReplyContext)
        'Generic code - if you have any LINKED DATA then use this space to load them. 
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of Core.ServerReplyContext)
        Dim oResult As ServerReplyContext
        oResult = Await BeforeUpdateProcessUserCodeAsync()
        If oResult.Success Then
            Dim oDPC As New ContactProxy(UseMaster, False)
            ' Only a model with pending adds, edits or deletes is sent. Otherwise oResult still
            ' holds the BeforeUpdateProcess result, so the after-process hook still runs.
            If ItemModel.IsAddedOrModifiedOrDeleted() Then
                oResult = Await BeforeUpdateUserCodeAsync()
                UpdateStages += 1
                oResult = Await oDPC.UpdateContactModelAsync(ItemModel)
                UpdateProgress += 1
                If oResult.Success = True Then
                    oResult = Await AfterUpdateUserCodeAsync()
                End If
                If oResult.Success = True Then
                    Me.Modified = False

                    Dim oLK As LKContactViewModelCollection = Nothing
                    ' The shared lookup list is refreshed only when the console is currently
                    ' displaying contact lookups.
                    If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKContactViewModelCollection Then
                        oLK = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKContactViewModelCollection)
                    End If
                    Await UpdateLKDataAsync(oDPC, oLK)
                    If Not oLK Is Nothing Then
                        oLK.RefreshLookupList()
                    End If
                    RaisePropertyChanged(NameOf(LKViewModel))
                    ' Change tracking is reset only after the update and AfterUpdateUserCodeAsync
                    ' have both reported success.
                    ItemModel.AcceptAllChanges()
                End If
            End If
        End If

        If oResult.Success Then
            oResult = Await AfterUpdateProcessUserCodeAsync()
        End If
        Return oResult
    End Function

End Class
