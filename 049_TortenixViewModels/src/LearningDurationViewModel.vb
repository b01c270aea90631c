' Drives the learning duration record through its lifecycle. `GetItem` fetches the model through
' `LearningDurationProxy` and refreshes every binding. `GetLookupItem` loads only the lookup row
' for display. `Save` validates, runs user hooks around the proxy update, then calls
' `UpdateLKData` to push a sync copy and keep an open lookup list in step with the change. The
' `WasAdded`, `WasModified` and `WasDeleted` flags read by `UpdateLKData` are consulted before
' `ItemModel.AcceptAllChanges` runs as the final step of a successful save.
Imports System.Collections.ObjectModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy
Imports Zendevio.Models

Partial Public Class LearningDurationViewModel
    Inherits RecordCardBaseViewModel(Of LearningDurationModel)



    '* Custom constructors
    Public Sub New()
    End Sub
    ''' <summary>
    ''' When no explicit view model is passed, the parent view model defaults to the parent record
    ''' card.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel,
                   ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ViewModel As ICommonViewModel = Nothing)

        Me.ParentRecordCardViewModel = ParentRecordCardViewModel

        Me.ParentContainerViewModel = ParentContainerViewModel

        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ViewModel
        End If

    End Sub

    ''' <summary>
    ''' This card has no lookup values to set, so the method always reports success.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Dim success As Boolean = True

        Return success

    End Function

    Protected Overrides Sub ClearDependencyLists()

    End Sub

    Protected Overrides Sub LoadLinkedTables()
    End Sub

    ''' <summary>
    ''' The ID is assigned through the `LearningDuration` setter, so a loaded `ItemModel` is
    ''' required, and the assignment raises change and modification notifications.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Me.LearningDuration = ID

    End Sub

    ''' <summary>
    ''' Builds a design-time instance with empty models so designer bindings resolve without a
    ''' server.
    ''' </summary>
    Public Shared ReadOnly Property LearningDurationViewModel_DesignMode As LearningDurationViewModel
        Get

            Dim vm As New LearningDurationViewModel

            Dim m As New LearningDurationModel

            vm.ItemModel = m

            Dim lkm As New LKLearningDurationModel
            Dim lkvm As New LKLearningDurationViewModel With {.LKLearningDurationModel = lkm}

            vm.LKViewModel = lkvm
            Return vm

        End Get
    End Property


    ''' <summary>
    ''' Stores the ID, then delegates to the overload that performs the fetch.
    ''' </summary>
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Me.ID = ID

        Return Await GetItem(IncludeDependantsMask)

    End Function

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)


        Dim rc As ServerReplyContext

        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no update is required, no server call is made and a new reply context is returned.
        If UpdateRequired() = False Then
            rc = New ServerReplyContext
            Return rc
        End If

        'load lookups and save flag that we did it.

        LookupsLoaded = Await LoadLookups()

        ' This user hook runs after lookups load and before the proxy fetch.
        BeforeGetItem() 'do not remove

        Dim proxy As New LearningDurationProxy


        Dim rcm As ServerModelReplyContext(Of LearningDurationModel)
        'Get the item without the list info
        rcm = Await proxy.GetLearningDurationAsync(Me.ID, False)

        If rcm.Success Then

            ' A successful call with no model is turned into a failure carrying a not-found
            ' message; for example, an ID absent from the table reports "LearningDuration with ID
            ' ... not found".
            If rcm.Model Is Nothing Then
                rcm.ResultInformation = ""
                rcm.Success = False
                rcm.ErrorContext = New ErrorContext(String.Format("LearningDuration with ID {0} not found", Me.ID), "", "")
                Return rcm.ToServerReplyContext
            End If

            ' The model is replaced before `LoadLinkedTables` and `AfterGetItem` so both see the
            ' fetched data.
            ItemModel = rcm.Model 'item timestamp is preserved by "Sync to item"

            LoadLinkedTables()

            AfterGetItem()

            'raise the event to trigger the display

            RaisePropertyChanged("")  'Clever code that sends empty string and refreshes whole form

            ' The flag is cleared last so a freshly loaded record starts unmodified.
            Me.Modified = False

        End If

        ' On failure `ItemModel` is left as it was and only the reply is returned.
        Return rcm.ToServerReplyContext

    End Function

    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)

        ' Use this to populate the LK info for the display.  ID should be the ID in the record.

        If LKViewModel IsNot Nothing Then
            Return New ServerReplyContext 'Already loaded
        End If

        Using proxy As New LearningDurationProxy

            ' Fetches just the lookup row for the current ID, not the full record.
            Dim rc = Await proxy.LearningDurationLookupItemAsync(ID, False)

            If rc.Success Then

                ' The returned learning duration lookup row is used.
                LKViewModel = New LKLearningDurationViewModel With {.LKLearningDurationModel = rc.Model} 'Note that the LKModelList contains information such as display name

                ' Lookups load only after a successful fetch; on failure the reply is returned
                ' unchanged and `LKViewModel` stays Nothing.
                Await LoadLookups()

            End If

            Return rc

        End Using

    End Function

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)

        Dim rc As ServerReplyContext

        ' If validation fails, no progress display starts and the validation reply is returned.
        rc = OKToSave()

        If rc.Success Then
            ' Every path inside this branch reaches `EndScreenUpdate` below, so the progress
            ' display is always closed.
            StartScreenUpdate($"Updating {DisplayName}", 0)  ' Shows saving progress... 

            rc = Await BeforeUpdateUserCode()

            If rc.Success Then

                Dim proxy As New LearningDurationProxy

                ' An untouched model skips the server call, leaving `rc` as the result of
                ' `BeforeUpdateUserCode`.
                If ItemModel.IsAddedOrModifiedOrDeleted Then

                    ' The stage and progress counters feed the screen-update display started
                    ' above.
                    UpdateStages += 1 'update stage 1
                    rc = Await proxy.UpdateLearningDurationAsync(ItemModel, False)
                    UpdateProgress += 1
                    If rc.Success = True Then

                        Dim lkvml As LKLearningDurationViewModelCollection 'Get ref to list if one exists.
                        lkvml = Nothing
                        ' The console's lookup collection is only patched when it holds learning
                        ' durations; otherwise `lkvml` stays Nothing and no list is touched.
                        If TypeOf (EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection) Is LKLearningDurationViewModelCollection Then
                            lkvml = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
                        End If

                        'call the user code here
                        rc = Await AfterUpdateUserCode()
                        If rc.Success = True Then

                            'have to reset the modified flag becuase sync to id will pick up changes to the lookup view model
                            Modified = False

                            'Check and update sync

                            Await UpdateLKData(proxy, lkvml)

                            If lkvml IsNot Nothing Then
                                lkvml.RefreshLookupList()
                            End If

                            ' Notifying `LKViewModel` refreshes the bound textboxes from the
                            ' updated lookup data.
                            RaisePropertyChanged("LKViewModel")  ' Refresh the textboxes

                            ' This runs after `UpdateLKData`, which reads the added, modified and
                            ' deleted flags.
                            ItemModel.AcceptAllChanges()

                        End If

                    End If

                End If

            End If

            EndScreenUpdate()

        End If

        Return rc

    End Function

    Private Property vmLK As ObservableCollection(Of ILKLearningDurationViewModel)  '* for behind the scene async loading

    ''' <summary>
    ''' A Nothing `LKViewModel` gives Nothing; any other type makes `CType` throw.
    ''' </summary>
    Public ReadOnly Property LKLearningDurationViewModel As LKLearningDurationViewModel
        Get
            Return CType(LKViewModel, LKLearningDurationViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Sends a sync copy of the record, then mirrors the change into the given lookup list. An
    ''' added record appends a new entry; a modified record replaces the matching entry's model; a
    ''' deleted record removes it.
    ''' </summary>
    Public Async Function UpdateLKData(LearningDurationProxy As LearningDurationProxy, ByVal LKLearningDurationViewModelCollection As LKLearningDurationViewModelCollection) As Task

        'assume the LK model is already loaded
        'this must update the LK model


        If ItemModel.WasAddedOrModified Then

            Dim s As syncLearningDurationModel

            s = New syncLearningDurationModel

            ' The sync model is filled from the current property values, not straight from
            ' `ItemModel`.
            s.LearningDuration = LearningDuration
            s.LearningDurationDsc = LearningDurationDsc
            s.Position = Position

            s.Archive = Archive

            Await LearningDurationProxy.UpdateLearningDurationToSyncAsync(True, s, False)

            If LKLearningDurationViewModelCollection IsNot Nothing Then

                ' A fresh lookup row is fetched so the list entry matches what the server now
                ' holds.
                Dim rcmk = Await LearningDurationProxy.LearningDurationLookupItemAsync(LearningDuration, False)

                If rcmk.Success Then

                    If rcmk.Model IsNot Nothing Then

                        Dim LKModel = rcmk.Model

                        If ItemModel.WasAdded Then

                            ' Added rows are appended only when the collection's `vmLK` list
                            ' exists.
                            If LKLearningDurationViewModelCollection.vmLK IsNot Nothing Then
                                LKLearningDurationViewModelCollection.vmLK.Add(New LKLearningDurationViewModel With {.LKLearningDurationModel = LKModel})
                            End If

                        Else

                            ' Matches by ID; if nothing matches, the list is left unchanged.
                            Dim lkvm As LKLearningDurationViewModel = LKLearningDurationViewModelCollection.vmLK.Where(Function(lk As LKLearningDurationViewModel) lk.ID = LearningDuration).FirstOrDefault

                            If lkvm IsNot Nothing Then
                                lkvm.LKLearningDurationModel = LKModel

                            End If

                        End If
                    End If
                End If

            End If

        ElseIf ItemModel.WasDeleted Then

            Dim vmLkRemove As LKLearningDurationViewModel 'Find out if there was a collection of vm view models
            Dim m As LKLearningDurationModel
            vmLkRemove = Nothing
            ' The list entry is removed before the delete is sent to sync; without a list, only
            ' the sync delete happens.
            If LKLearningDurationViewModelCollection IsNot Nothing Then

                vmLkRemove = LKLearningDurationViewModelCollection.vmLK.Where(Function(lk As LKLearningDurationViewModel) lk.ID = LearningDuration).FirstOrDefault
                m = vmLkRemove.LKLearningDurationModel

                LKLearningDurationViewModelCollection.vmLK.Remove(vmLkRemove)

            End If
            Await LearningDurationProxy.DeleteLearningDurationToSyncAsync(True, LearningDuration, False)

        End If


    End Function

    ''' <summary>
    ''' Same sync update and delete as the other overload, without touching any lookup list.
    ''' </summary>
    Public Async Function UpdateLKData(LearningDurationProxy As LearningDurationProxy) As Task


        'assume the LK model is already loaded
        'this must update the LK model


        If ItemModel.WasAddedOrModified Then

            Dim s As syncLearningDurationModel

            s = New syncLearningDurationModel

            s.LearningDuration = LearningDuration
            s.LearningDurationDsc = LearningDurationDsc
            s.Position = Position

            s.Archive = Archive

            Await LearningDurationProxy.UpdateLearningDurationToSyncAsync(True, s, False)

        ElseIf ItemModel.WasDeleted Then

            Await LearningDurationProxy.DeleteLearningDurationToSyncAsync(True, LearningDuration, False)

        End If


    End Function

#Region "Load LK tables and other tables done assync to speed up default form load "

    ''' <summary>
    ''' No lookups are needed here, so the method only sets the flag and reports success; `GetItem`
    ''' also stores the returned True in `LookupsLoaded`.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)


        'lookup list load
        LookupsLoaded = True


        Return Await Task.FromResult(True)

    End Function

#End Region

End Class
