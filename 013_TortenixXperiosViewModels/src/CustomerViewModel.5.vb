Imports System.Data.Common
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Partial Public Class CustomerViewModel
    Implements IContactTypeViewModel

#Region "Initialization and Loading"

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, a new empty reply is returned without fetching anything.
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext()
        LookupsLoaded = Await LoadLookupsAsync()
        '
        ' Call the function to do work BEFORE getting the item.
        '
        BeforeGetItem()
        '
        ' Get the Customer model object from the database, including contact data if specified
        '
        Dim CustomerReply As ServerModelReplyContext(Of CustomerModel) = Await New CustomerProxy(UseMaster, False).GetCustomerModelAsync(ID, IncludeContact)
        ' On a failed fetch the reply is returned unchanged, and ItemModel and Modified keep their
        ' previous values.
        If CustomerReply.Success Then
            '
            ' Check if we found the model object to set up.
            '
            If CustomerReply.Model Is Nothing Then
                '
                ' None found, clear the success flag and set the error message.
                '
                CustomerReply.ResultInformation = ""
                ' A successful call that finds no customer is turned into a failure, so callers
                ' get a "not found" error instead of an empty item.
                CustomerReply.Success = False
                CustomerReply.ErrorContext = New ErrorContext("Customer with ID " & ID.ToString() & " not found", "", "")
                Return CustomerReply.ToServerReplyContext()
            End If
            '
            ' Carry on - set the item model to the one we just fetched.
            '
            ItemModel = CustomerReply.Model
            '
            ' Load linked tables.
            '
            Await LoadLinkedTablesAsync()
            '
            ' Call the function to do work AFTER getting the item.
            '
            Await AfterGetItemAsync()
            '
            ' Don't set parent record dependency here as the parent VM will decide between a lookup item an dan item
            ' here we do not know as we just want an item
            '
            Modified = False
        End If
        '
        ' Return the result along with the model object.
        '
        Return CustomerReply.ToServerReplyContext()
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' The summary is fetched only while none is held. If the fetch fails, LKViewModel stays
        ' Nothing, so the next call tries again.
        If LKViewModel Is Nothing Then
            Using CustomerDB As New CustomerProxy(UseMaster, False)
                '
                ' Get lookup item
                '
                Dim lkCustomerReply As ServerLKModelReplyContext(Of LKCustomerModel) = Await CustomerDB.CustomerLookupItemAsync(ID)
                If lkCustomerReply.Success Then
                    LKViewModel = New LKCustomerViewModel With {.LKCustomerModel = lkCustomerReply.Model}
                    Await LoadLookupsAsync()
                End If
                Return lkCustomerReply
            End Using
        End If
        Return New ServerReplyContext()
    End Function

#End Region

#Region "Loading Linked Tables"

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Customers have no linked tables, so an empty reply is returned.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

#End Region

#Region "Saving Data"

    ''' <summary>
    ''' The hooks and the update run in a fixed order. The first step that fails stops all later
    ''' steps, and its reply is returned.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim ProcessReply As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()
        If ProcessReply.Success Then
            Using CustomerDB As New CustomerProxy(UseMaster, False)
                ' With no pending changes the update is skipped, but the after-process hook below
                ' still runs.
                If ItemModel.IsAddedOrModifiedOrDeleted() Then
                    ProcessReply = Await BeforeUpdateUserCodeAsync()
                    UpdateStages += 1
                    If ProcessReply.Success Then
                        UpdateProgress += 1
                        ProcessReply = Await CustomerDB.UpdateCustomerModelAsync(ItemModel)
                        UpdateProgress += 1
                        If ProcessReply.Success Then
                            ProcessReply = Await AfterUpdateUserCodeAsync()
                            If ProcessReply.Success Then
                                Modified = False

                                Dim lkViewModelCollection As LKCustomerViewModelCollection = Nothing
                                ' The lookup list is refreshed only when the display container
                                ' holds a customer collection. Otherwise Nothing is passed on.
                                If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKCustomerViewModelCollection Then
                                    lkViewModelCollection = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKCustomerViewModelCollection)
                                End If
                                Await UpdateLKDataAsync(CustomerDB, lkViewModelCollection)
                                If Not lkViewModelCollection Is Nothing Then
                                    lkViewModelCollection.RefreshLookupList()
                                End If
                                RaisePropertyChanged("LKViewModel")
                                ' Changes are accepted only after every step has succeeded. A
                                ' failed save keeps its change flags, so the item can be saved
                                ' again.
                                ItemModel.AcceptAllChanges()
                            End If
                        End If
                    End If
                End If
                If ProcessReply.Success Then ProcessReply = Await AfterUpdateProcessUserCodeAsync()
            End Using
        End If
        Return ProcessReply
    End Function

#End Region

End Class
