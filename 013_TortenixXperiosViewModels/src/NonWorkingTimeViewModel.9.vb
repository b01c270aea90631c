' Loads and saves one non-working-time record for this view model through NonWorkingTimeProxy.
' EnsureItemLoadedAsync fetches only when no ItemModel is held. GetItemAsync checks
' UpdateRequiredAsync, loads lookups when there is no parent collection, fetches by ID, stores the
' model, runs the linked-table and after-get hooks, then clears Modified. SaveDataAsync runs the
' before-update hook, the proxy update and the after-update hook in order, each only if the
' previous step succeeded.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Threading.Tasks.Task
Imports SC = Tortenix.Xperios.Core.StaticCounters
Imports EC = Tortenix.Xperios.Core.ErrorContext


Partial Public Class NonWorkingTimeViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Ensures the item is loaded from the data store.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If ItemModel Is Nothing Then
            Return Await GetItemAsync()
        End If
        Return New ServerReplyContext
    End Function
    ''' <summary>
    ''' Gets a model by ID.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Uses the NonWorkingTime value as the ID for the overload below.
        Return Await GetItemAsync(NonWorkingTime, IncludeDependantsMask)
    End Function


    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no update is required, returns a new default reply without touching ItemModel.
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext

        ' Lookups are loaded here only when the view model has no ParentCollection.
        If ParentCollection Is Nothing Then LookupsLoaded = Await LoadLookupsAsync()
        BeforeGetItem()


        Dim P As New NonWorkingTimeProxy(UseMaster, False)
        Dim Reply = Await P.GetNonWorkingTimeModelAsync(ID)

        If Reply.Success Then
            ' A successful reply without a model is turned into a failed reply with a not-found
            ' error.
            If Reply.Model Is Nothing Then
                Reply.ResultInformation = ""
                Reply.Success = False
                Reply.ErrorContext = New ErrorContext($"NonWorkingTime with ID {ID} not found", "", "")
                Return Reply.ToServerReplyContext
            End If

            ItemModel = Reply.Model
            Dim LinkRep = Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            ' Cleared after the hooks, so any Modified flag they set is reset.
            Modified = False

        End If
        Return Reply.ToServerReplyContext

    End Function


    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await FromResult(New ServerReplyContext)
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        Return Await FromResult(New ServerReplyContext)


    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim Rp As ServerReplyContext

        Rp = Await BeforeUpdateUserCodeAsync()

        If Rp.Success Then
            Dim P As New NonWorkingTimeProxy(UseMaster, False)
            Rp = Await P.UpdateNonWorkingTimeModelAsync(ItemModel)
            If Rp.Success Then
                Rp = Await AfterUpdateUserCodeAsync()
                If Rp.Success Then
                    Modified = False
                    Await UpdateLKDataAsync(P)
                End If
            End If

        End If
        ' Holds the reply of the first step that failed, or the after-update reply if all steps
        ' succeeded.
        Return Rp

    End Function

End Class
