' Presents one booker record to the UI. It wraps a BookerModel fetched through BookerProxy and
' falls back to a lookup view model (LKViewModel) when no full model is loaded. GetItemAsync
' checks UpdateRequiredAsync, marks lookups loaded, fetches the model (with contact data when
' IncludeContact is set) and clears Modified. SaveDataAsync runs the before-process hook, the
' before-update hook, the proxy update, the after-update hook and the after-process hook in that
' order. UpdateLKDataAsync then mirrors the change into the sync store and into the console's
' booker lookup collection. Deleting a booker also removes the Booker flag from a contact root's
' category mask.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDKCore

''' <summary>
''' Record-card view model for bookers; through IContactTypeViewModel it always reports
''' ContactCategoryEnum.Booker as its category.
''' </summary>
Public Class BookerViewModel
    Inherits RecordCardBaseViewModel(Of BookerModel)
    Implements IContactTypeViewModel

    <VSEditor("tblBooker", "Booker")>
    Public Property Booker As Guid
        Get
            ' The key is taken from the first available source: design mode, then the loaded
            ' ItemModel, then the "ID" column of the lookup model, and finally an empty Guid when
            ' neither model is present.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Booker
            ElseIf LKBookerViewModel IsNot Nothing Then
                ' This branch is reached after GetLookupItemAsync has built only the lookup model,
                ' without loading a full ItemModel.
                Return LKBookerViewModel.GetValue(Of Guid)("ID")
            Else
                Return New Guid
            End If
        End Get
        Set(ByVal value As Guid)
            ' Without an ItemModel the assignment is silently dropped, so SetRecordID does nothing
            ' before a model is loaded.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.Booker
                ' Both Booker and Booker_BookerLK are raised only when ChangePropertyValue reports
                ' an actual change, so bindings to either name refresh together.
                If ChangePropertyValue(ItemModel.Booker, value, "Booker") Then
                    RaisePropertyChanged("Booker")
                    RaisePropertyChanged("Booker_BookerLK")
                End If
                ' PropertyModified runs whether or not the value changed, with the value captured
                ' before the assignment.
                PropertyModified("Booker", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Booker_Label As String
        Get
            Dim labelDsc As String = ""
            ' A user-defined label wins; otherwise the language table is queried with "Booker" as
            ' both key and fallback text.
            If Not UserGetLabelDsc("Booker", labelDsc) Then labelDsc = XperiosLanguage.GetLanguageString("Booker", "Booker")
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Booker_Visible As Boolean
        Get
            ' User code decides visibility; Show and Notspecified give True, while Hide and any
            ' other value give False.
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Booker")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim TempViewMode As TortenixCoreEnums.ViewModeEnum = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Booker_ToolTip As String
        Get
            Dim tltipDsc As String = UserDefinedToolTip("Booker")
            ' An empty user tooltip falls back to the language string, which defaults to "Enter
            ' Booker".
            If tltipDsc = "" Then tltipDsc = XperiosLanguage.GetLanguageString("Booker_ToolTip", "Enter Booker")
            Return tltipDsc
        End Get
    End Property

    ''' <summary>
    ''' Set only by the constructor when IncludeContact is True; otherwise it stays Nothing, which
    ''' DisplayName handles with a null-conditional read.
    ''' </summary>
    Public Property ContactViewModel As ContactViewModel

    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "AB"
            Else
                ' The abbreviation comes from user code first, then from the lookup model, and
                ' otherwise is derived from DisplayName by CoreFunctions.GetAbbreviation.
                Dim ReturnValue As String = GetAbbrv()
                If ReturnValue = "" Then
                    If LKViewModel Is Nothing Then
                        ReturnValue = CoreFunctions.GetAbbreviation(DisplayName)
                    Else
                        ReturnValue = LKViewModel.AbbrvDsc
                    End If
                End If
                Return ReturnValue
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The name comes from user code first; without a lookup model it uses the contact
            ' name, and with one it uses the lookup's DisplayName.
            Dim ReturnValue As String = GetDisplayName()
            If ReturnValue = "" Then
                If LKViewModel Is Nothing Then
                    ReturnValue = If(ContactViewModel?.ContactName, "")
                    If ReturnValue = "" Then
                        If ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then
                            ' A new, unsaved record with no contact name shows this placeholder;
                            ' any other such record yields an empty string.
                            ReturnValue = "Adding New Record"
                        End If
                    End If
                Else
                    ReturnValue = LKViewModel.DisplayName
                End If
            End If
            Return ReturnValue
        End Get
    End Property

    Public Property IncludeContact As Boolean

    Public ReadOnly Property LKBookerViewModel As LKBookerViewModel
        Get
            ' CType returns Nothing when LKViewModel is Nothing and throws InvalidCastException
            ' when it holds a different lookup type.
            Return CType(LKViewModel, LKBookerViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Assigned only through SetParentExtractViewModel.
    ''' </summary>
    Private Property ParentExtractViewModel As BookerViewModel

    '##########################################################################################################
    ' A Complex View model has its own concept of record default values so the linked tables are not loaded when 
    ' the InitialiseViewModel function calls InitialiseLinkedTables function
    Public Sub New()
    End Sub

    ''' <summary>
    ''' All flags and links are assigned before InitialiseViewModel, which runs last and so sees the
    ''' complex flag and any contact view model.
    ''' </summary>
    Public Sub New(IncludeContact As Boolean, RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        MyBase.New()
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        Me.IncludeContact = IncludeContact
        ' The contact view model shares the same root, parent and complex flag as this booker.
        If IncludeContact Then Me.ContactViewModel = New ContactViewModel(RootViewModel, ParentViewModel, ComplexViewModel)
        Call InitialiseViewModel()
    End Sub

    Protected Overrides Function SetLookupValues() As Boolean
        ' Bookers have no lookup values to resolve, so this always reports success.
        Return True
    End Function

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        ' CType throws InvalidCastException when the argument is not a BookerViewModel.
        Me.ParentExtractViewModel = CType(ParentExtractViewModel, BookerViewModel)
    End Sub

    Protected Overrides Sub ClearDependencyLists()
    End Sub

    Public Overrides Sub SetRecordID(ID As Guid)
        ' Goes through the Booker setter, so it raises change notifications and is ignored while
        ' ItemModel is Nothing.
        Booker = ID
    End Sub

    '##########################################################################################################
    ' Booker specific functionality
    Public ReadOnly Property ContactCategory() As XperiosEnums.ContactCategoryEnum Implements IContactTypeViewModel.ContactCategory
        Get
            Return XperiosEnums.ContactCategoryEnum.Booker
        End Get
    End Property

#Region "Override ViewModel functions"

    '##########################################################################################################
    ' Standard override functions
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' The shared list is emptied and returned, giving bookers no toolbar items.
        ToolBarItems.Clear()
        Return ToolBarItems
    End Function

    Public Overrides Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        ' After a delete, if the root is a ContactViewModel, AND NOT strips the Booker bit from
        ' the contact's category mask; a mask holding Booker and one other category keeps only the
        ' other.
        If ItemModel.WasDeleted Then
            If RootViewModel Is Nothing Then
            Else
                If TypeOf RootViewModel Is ContactViewModel Then
                    CType(RootViewModel, ContactViewModel).LKContactViewModel.LKContactModel.ContactCategory = CType(RootViewModel, ContactViewModel).LKContactViewModel.ContactCategory And Not CType(ContactCategory, Integer)
                End If
            End If
        End If
        ' The base hook still runs after the category adjustment, and its reply is the one
        ' returned.
        Return MyBase.AfterUpdateUserCodeAsync()
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' ID is stored first because the parameterless overload loads by Me.ID.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' Check () is the minimum required dependancy list when loading a NEW complex viewmodel, add to this list if you want to insist on specific companion model dependancies
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext()
        Dim vm As BookerViewModel = Me
        ' In this class LoadLookupsAsync only sets the flag and returns True.
        vm.LookupsLoaded = Await vm.LoadLookupsAsync
        BeforeGetItem()
        Dim ServerReply As ServerModelReplyContext(Of BookerModel)
        Using proxy As New BookerProxy(UseMaster, False)
            ServerReply = Await proxy.GetBookerModelAsync(ID, IncludeContact)
            If ServerReply.Success Then
                ' A successful reply with no model is turned into a failure carrying a not-found
                ' error that names the requested ID.
                If ServerReply.Model Is Nothing Then
                    ServerReply.ResultInformation = ""
                    ServerReply.Success = False
                    ServerReply.ErrorContext = New ErrorContext($"Booker with ID {ID} not found", "", "")
                    Return ServerReply.ToServerReplyContext
                Else
                    ItemModel = ServerReply.Model
                    Await LoadLinkedTablesAsync()
                    Await AfterGetItemAsync()
                    ' Modified is cleared last, after the linked tables and AfterGetItemAsync have
                    ' run.
                    Modified = False
                End If
            End If
        End Using
        ' A failed server reply passes through unchanged and leaves the previous ItemModel in
        ' place.
        Return ServerReply.ToServerReplyContext
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' An existing lookup view model short-circuits the fetch and returns a fresh reply.
        If LKViewModel IsNot Nothing Then
            Return New ServerReplyContext
        End If
        Using proxy As New BookerProxy(UseMaster, False)
            Dim ServerReply As ServerLKModelReplyContext(Of LKBookerModel)
            ServerReply = Await proxy.BookerLookupItemAsync(ID)
            If ServerReply.Success Then
                ' The new lookup model becomes LKViewModel, which Booker, DisplayName and AbbrvDsc
                ' fall back on.
                LKViewModel = New LKBookerViewModel() With {.LKBookerModel = ServerReply.Model}
                Await LoadLookupsAsync()
            End If
            Return ServerReply
        End Using

    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Bookers have no linked tables, so this completes immediately with an empty reply.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim proxy As BookerProxy

        ' If the process-level hook fails, nothing is saved and its reply is returned.
        Dim ServerReply As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()
        If ServerReply.Success Then
            proxy = New BookerProxy(UseMaster, False)

            ' ############################################
            ' This function Saves data only against the current master record
            ' It SHOULD be used within userland to save data for composite views individually
            ' to change the flow of update operations based on user choices.
            If ItemModel.IsAddedOrModifiedOrDeleted Then
                ' UpdateStages and UpdateProgress are each incremented whether or not the hook or
                ' the proxy update succeeds.
                ServerReply = Await BeforeUpdateUserCodeAsync()
                UpdateStages += 1
                ' The proxy update is attempted only when the before-update hook succeeded.
                If ServerReply.Success Then ServerReply = Await proxy.UpdateBookerModelAsync(ItemModel)
                UpdateProgress += 1
                If ServerReply.Success Then
                    '#######################################
                    ' At this point the (ItemModel) record has been successfully updated to the (MASTER) TABLE
                    ServerReply = Await AfterUpdateUserCodeAsync()
                    If ServerReply.Success Then
                        ' Modified is cleared only after both the proxy update and the
                        ' after-update hook succeed.
                        Modified = False

                        ' Here you know the master record has been updated in the table
                        ' So now you can SAFELY update ANY linked tables eg. Since the record is now in the database you can add/modify/delete sub-records of this master record
                        ' In this structure you will typically find the update to the database of the Lookup Data via the LK ViewModel instance
                        Dim LKCollection As LKBookerViewModelCollection = Nothing
                        ' The collection is passed only when the console's current display
                        ' container holds booker lookups; otherwise Nothing is passed, and
                        ' UpdateLKDataAsync updates only the sync store.
                        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKBookerViewModelCollection Then
                            LKCollection = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKBookerViewModelCollection)
                        End If
                        Await UpdateLKDataAsync(proxy, LKCollection)
                        If LKCollection IsNot Nothing Then LKCollection.RefreshLookupList()
                        RaisePropertyChanged("LKViewModel")
                        ' Changes are accepted only after UpdateLKDataAsync has read the model's
                        ' WasAddedOrModified and WasDeleted state.
                        ItemModel.AcceptAllChanges()
                    End If
                End If
            End If
            ' This also runs for an unchanged record, as long as every earlier step succeeded.
            If ServerReply.Success Then
                ServerReply = Await AfterUpdateProcessUserCodeAsync()
            End If

        End If
        Return ServerReply
    End Function

    Public Async Function UpdateLKDataAsync(BookerProxy As BookerProxy, LKBookerViewModelCollection As LKBookerViewModelCollection) As Task
        ' Keeps the sync store and, when given, the lookup collection in step with the save that
        ' just finished.
        If ItemModel.WasAddedOrModified Then
            ' The model has been added or updated in this pass
            Dim SyncModel As New BookerModel() With {.Booker = Booker}
            SyncModel.Archive = Archive
            Await BookerProxy.UpdateBookerToSyncAsync(True, SyncModel)
            If LKBookerViewModelCollection IsNot Nothing Then
                ' The lookup row is re-read from the server, so the collection shows the server's
                ' version of the row.
                Dim ServerReply As ServerLKModelReplyContext(Of LKBookerModel) = Await BookerProxy.BookerLookupItemAsync(Booker)
                If ServerReply.Success AndAlso ServerReply.Model IsNot Nothing Then
                    Dim NewLKBooker As LKBookerModel = ServerReply.Model
                    ' A new booker is appended and made current; for a modified booker, the entry
                    ' with the matching ID gets the new model, and no entry is changed if none
                    ' matches.
                    If ItemModel.WasAdded Then
                        ' Check the collection and finally raise changed event on the collection object to populate lists and grids
                        If LKBookerViewModelCollection.VMLK IsNot Nothing Then
                            Dim LKBookerViewModel As New LKBookerViewModel With {.LKBookerModel = NewLKBooker}
                            LKBookerViewModelCollection.VMLK.Add(LKBookerViewModel)
                            Await LKBookerViewModelCollection.SetCurrentLKViewModelAsync(LKBookerViewModel)
                        End If
                    Else
                        If LKBookerViewModelCollection IsNot Nothing AndAlso LKBookerViewModelCollection.VMLK IsNot Nothing Then
                            Dim LKBookerViewModel As LKBookerViewModel = LKBookerViewModelCollection.VMLK.Where(Function(x) x.ID = Booker).FirstOrDefault
                            If LKBookerViewModel IsNot Nothing Then LKBookerViewModel.LKBookerModel = NewLKBooker
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            ' The model has been deleted in this pass
            ' Check the collection and finally raise changed event on the collection object to populate lists and grids
            Dim LKBookerViewModel As LKBookerViewModel = Nothing
            ' Without a collection, only the sync-store delete below runs.
            If LKBookerViewModelCollection Is Nothing Then
            Else
                LKBookerViewModel = LKBookerViewModelCollection.VMLK.Where(Function(x) x.ID = Booker).FirstOrDefault
                Dim DeletedRow As LKBookerModel = If(LKBookerViewModel Is Nothing, Nothing, LKBookerViewModel.LKBookerModel)
                LKBookerViewModelCollection.VMLK.Remove(LKBookerViewModel)
                ' Once the entry is removed, an empty filtered list clears the current item;
                ' otherwise the selection is reset to index -1.
                If LKBookerViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKBookerViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKBookerViewModelCollection.SetSelectedAsync(-1)
                End If
            End If
            ' Also REMOVE the Lookup information from the in-memory synching database
            Await BookerProxy.DeleteBookerToSyncAsync(True, Booker)
        End If
    End Function

    'Updates the Booker record in the synching database without refreshing the invariant LK data structures
    Public Async Function UpdateLKDataAsync(BookerProxy As BookerProxy) As Task
        ' Makes the same sync-store writes as the collection overload but leaves every lookup
        ' collection unchanged.
        If ItemModel.WasAddedOrModified Then
            ' The model has been added or updated in this pass
            Dim SyncModel As New BookerModel() With {.Booker = Booker}
            SyncModel.Archive = Archive
            Await BookerProxy.UpdateBookerToSyncAsync(True, SyncModel)
        ElseIf ItemModel.WasDeleted Then
            ' The model has been deleted in this pass
            ' Also REMOVE the Lookup information from the in-memory synching database
            Await BookerProxy.DeleteBookerToSyncAsync(True, Booker)
        End If
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' Bookers have no lookups to fetch, so the flag is set and True is returned at once.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

#End Region

End Class
