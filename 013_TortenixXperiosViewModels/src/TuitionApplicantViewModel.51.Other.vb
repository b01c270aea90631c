' Lines of another version moved out of TuitionApplicantViewModel.51.vb (out of the build, see the vbproj)
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Partial Public Class TuitionApplicantViewModel


    Public Overrides Async Function GetValueAsync(ByVal ParamArray values() As Object) As Task(Of ServerReplyContext)
        Dim serverReply As ServerReplyContext
        ' The load runs only while no item model is held, and always asks for id 0; an already
        ' loaded item is never reloaded here, and the caller gets a new, empty reply.
        If ItemModel Is Nothing Then
            serverReply = Await GetItemAsync(0)  ' Load the item from the database
        Else
            serverReply = New ServerReplyContext
        End If
        Return serverReply
    End Function


    Protected Overrides Async Function GetItemModelAsync(NId As Integer, DependantsMask As Integer) As Task(Of ServerReplyContext)

        ' The mask is stored before UpdateRequiredAsync so the check and the loads below see
        ' it.
        IncludeDependantsMask = DependantsMask
        ' When no update is needed, the current ItemModel is left untouched.
        If Not Await UpdateRequiredAsync() Then
            Return New ServerReplyContext
        End If

        ' If the LookupsLoaded property is false, then either examine all the lookups models on
        ' this view model and check that that are loadeed and their ItemModels are loaded. If
        ' not, then call the load anc continue when its loaded. At the end, set the LookupsLoaded
        ' property to true - even if they were already loaded - to indicate that the item models
        ' have been set.
        If ParentCollection Is Nothing Then
            ' Lookups are loaded only when this view model has no ParentCollection.
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Dim serverReply As ServerModelReplyContext(Of TuitionApplicantModel)

        ' The itemmodel is not loaded, so call the DataProxy for this ViewModel and request it
        BeforeGetItem() ' Allows the FilterModel to be configured before the database call

        ' Now call the DataProxy for this ViewModel and request it. The database call will be 
        ' asynchronous, but the data proxy will return the ItemModel for the selected Id.
        Dim proxy As _
            New TuitionApplicantProxy(UseMaster, False)

        serverReply = Await proxy.GetTuitionApplicantModelAsync(NId)

        If serverReply.Success Then
            ' A successful call with no model is turned into a not-found failure, and the
            ' previous ItemModel is kept.
            If serverReply.Model Is Nothing Then
                serverReply.ResultInformation = ""
                serverReply.Success = False
                serverReply.ErrorContext = New ErrorContext($"TuitionApplicant with ID {NId} not found", "", "")
                Return serverReply.ToServerReplyContext()
            Else
                ' ItemModel must be set before the linked tables and AfterGetItemAsync run,
                ' because both work on the loaded item.
                ItemModel = serverReply.Model
            End If

            ' Do any post Database processing here. 
            Await LoadLinkedTablesAsync()

            ' Get any additional data required for this item model from other sources (fast memory based sources)
            Await AfterGetItemAsync()

            ' Cleared last, so the freshly loaded item starts unmodified even if the steps
            ' above changed it.
            Modified = False
        End If
        ' On a failed call the proxy's reply is returned as is, and ItemModel and Modified are
        ' left unchanged.
        Return serverReply.ToServerReplyContext()

    End Function

    ''' <summary>
    ''' Add the primary item model to the database.
    ''' </summary>
    ''' <returns></returns>
    Protected Overrides Async Function AddItemModelAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Insert the primary item model to the database.
    ''' </summary>
    ''' <returns></returns>
    Protected Overrides Async Function InsertItemModelAsync(PositionAfterId As Integer) As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Update the primary item model in the database.
    ''' </summary>
    ''' <returns></returns>
    Protected Overrides Async Function UpdateItemModelAsync() As Task(Of ServerReplyContext)
        Dim serverReply As ServerReplyContext

        ' Suspend processing while waiting for the database write to complete.
        serverReply = Await BeforeUpdateUserCodeAsync()
        ' Do any before update processing here. 
        If Not serverReply.Success Then Return serverReply

        Const VerboseModel As Boolean = False

        Dim proxy As TuitionApplicantProxy = New TuitionApplicantProxy(UseMaster, VerboseModel)
        ' Suspend processing while waiting for the database write to complete.
        serverReply = Await proxy.UpdateTuitionApplicantModelAsync(ItemModel)

        If Not serverReply.Success Then Return serverReply

        ' Do any after update processing here. 
        serverReply = Await AfterUpdateUserCodeAsync()
        If Not serverReply.Success Then Return serverReply
        ' Cleared only after both the database write and the after-update code have succeeded.
        Modified = False
        ' The lookup data is refreshed through the same proxy after the item is saved; its
        ' outcome does not change the returned reply.
        Await UpdateLKDataAsync(proxy)

        Return serverReply


    End Function

    Protected Overrides Sub OnItemModelChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs)
        ' This method is called when the ItemModel has changed
        MyBase.OnItemModelChanged(sender, e)
        ' The URL is rebuilt after the base handling on every property change of the item
        ' model.
        BuildUrl()

    End Sub


    Public Function ExtractQuestionTokens() As Token

        Return Nothing
    End Function


    Public Function GetTokenResponse(tokenstring As String) As String
        Dim str As String = ""
        Return str
    End Function


End Class
