' Loads, saves and synchronises one activity level record through ActivityLevelProxy, keeping the
' shared lookup list in step. GetItemAsync fills ItemModel, which the property accessors then read
' and write. A lighter GetLookupItemAsync path fills only LKViewModel. SaveDataAsync pushes
' changes when the item model is added, modified or deleted, runs the before/after user-code hooks
' around the update, and then calls UpdateLKDataAsync. That call queues the change for sync and
' adds, updates or removes the matching entry in the console's displayed lookup collection.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp
Imports System.Collections.ObjectModel


Partial Public Class ActivityLevelViewModel
    Inherits RecordCardBaseViewModel(Of Models.ActivityLevelModel)

#Region "Tracking Variables"

    ''' <summary>
    ''' Holds whatever SetParentExtractViewModel last received.
    ''' </summary>
    Private Property ParentExtractViewModel As ActivityLevelViewModel

#End Region

#Region "Constructor"

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Root, parent and complex-mode settings are assigned before InitialiseViewModel so that
    ''' initialisation sees them.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)
        MyBase.New()

        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel

        InitialiseViewModel()

    End Sub

#End Region

#Region "Initialise Methods"

    ''' <summary>
    ''' This record type has no lookup values to prepare, so it reports success immediately.
    ''' </summary>
    Protected Overloads Overrides Function SetLookupValues() As Boolean

        Return True

    End Function

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

#End Region

#Region "Class Destructors"

    Protected Overrides Sub ClearDependencyLists()

    End Sub

#End Region

#Region "Data Persistence"

    ''' <summary>
    ''' Goes through the ActivityLevel setter, so it has no effect until ItemModel is loaded. When
    ''' it does apply, it raises change notification and PropertyModified.
    ''' </summary>
    Public Overrides Sub SetRecordID(ByVal ID As Guid)
        Me.ActivityLevel = ID
    End Sub

    ''' <summary>
    ''' Stores the key in Me.ID, which the overload below passes to the proxy.
    ''' </summary>
    Public Overloads Overrides Async Function GetItemAsync(ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID

        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' When UpdateRequiredAsync says no reload is needed, this returns a new ServerReplyContext
    ''' without touching ItemModel.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Me.IncludeDependantsMask = IncludeDependantsMask

        If Await UpdateRequiredAsync() Then

            'LOAD LOOKUPS

            Me.LookupsLoaded = Await LoadLookupsAsync()

            Me.BeforeGetItem()

            Using DP As ActivityLevelProxy = New ActivityLevelProxy(Me.UseMaster, False)

                ' The fetch uses Me.ID, set by the caller or by the overload above.
                Dim SMRC As ServerModelReplyContext(Of Models.ActivityLevelModel) = Await DP.GetActivityLevelModelAsync(ID)

                If SMRC.Success Then

                    Dim m As ActivityLevelModel = SMRC.Model

                    ' A successful reply with no model is turned into a failure, with a message
                    ' such as "ActivityLevel with ID <id> not found", and ItemModel is left as it
                    ' was.
                    If m Is Nothing Then

                        SMRC.ResultInformation = ""
                        SMRC.Success = False
                        SMRC.ErrorContext = New ErrorContext(String.Format("ActivityLevel with ID {0} not found", Me.ID), "", "")

                        Return SMRC.ToServerReplyContext

                    Else

                        Me.ItemModel = SMRC.Model

                    End If

                    Await LoadLinkedTablesAsync()

                    Await AfterGetItemAsync()

                    ' Modified is cleared only after the linked-table load and AfterGetItemAsync,
                    ' so anything those steps set doesn't leave a freshly loaded record marked as
                    ' changed.
                    Me.Modified = False

                End If

                ' A failed proxy reply is returned as is, skipping the post-load steps.
                Return SMRC.ToServerReplyContext

            End Using

        End If

        Return New Tortenix.Xperios.Core.ServerReplyContext

    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)

        ' The lookup item is fetched only once. When LKViewModel already exists, an empty reply is
        ' returned and nothing is refetched.
        If Me.LKViewModel Is Nothing Then

            Using ActivityLevelProxy As New ActivityLevelProxy(Me.UseMaster, False)

                Dim ActivityLevelLK As ServerLKModelReplyContext(Of Models.LKActivityLevelModel) = Await ActivityLevelProxy.ActivityLevelLookupItemAsync(Me.ID)

                ' On failure LKViewModel stays Nothing, so the next call tries the fetch again.
                If ActivityLevelLK.Success Then

                    Me.LKViewModel = New LKActivityLevelViewModel With {
                        .LKActivityLevelModel = ActivityLevelLK.Model
                    }

                    Await LoadLookupsAsync()

                End If

                Return ActivityLevelLK

            End Using

        Else

            Return New ServerReplyContext

        End If

    End Function


    ''' <summary>
    ''' No linked tables exist for this record, so a new reply context is returned immediately.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        Dim SRC As ServerReplyContext

        ' Linked Tables
        SRC = Await Task.FromResult(New ServerReplyContext)

        Return SRC

    End Function


    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        Dim SRC As ServerReplyContext

        ' Every later step is gated on the BeforeUpdateProcessUserCodeAsync result.
        SRC = Await BeforeUpdateProcessUserCodeAsync()

        If SRC.Success Then

            Using DP As ActivityLevelProxy = New ActivityLevelProxy(Me.UseMaster, False)

                ' Update members If they have changes

                If Me.ItemModel.IsAddedOrModifiedOrDeleted Then

                    SRC = Await BeforeUpdateUserCodeAsync()
                    ' UpdateStages and UpdateProgress are each bumped once for the single proxy
                    ' update.
                    Me.UpdateStages += 1

                    SRC = Await DP.UpdateActivityLevelModelAsync(Me.ItemModel)
                    Me.UpdateProgress += 1

                    If SRC.Success Then

                        SRC = Await AfterUpdateUserCodeAsync()

                        If SRC.Success Then

                            Me.Modified = False

                            'Insert DB Item to Local Lookups List (or refresh list)
                            Dim LKCollViewModel As LKActivityLevelViewModelCollection = Nothing

                            ' The lookup collection is used only when the console's displayed
                            ' collection is an activity level collection. Otherwise Nothing is
                            ' passed, and UpdateLKDataAsync only queues the sync.
                            If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKActivityLevelViewModelCollection Then
                                LKCollViewModel = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
                            End If

                            ' The lookup and sync work happens before AcceptAllChanges, and
                            ' UpdateLKDataAsync reads ItemModel's WasAddedOrModified, WasAdded and
                            ' WasDeleted state.
                            Await UpdateLKDataAsync(DP, LKCollViewModel)

                            If LKCollViewModel IsNot Nothing Then LKCollViewModel.RefreshLookupList()
                            RaisePropertyChanged("LKViewModel")

                            Me.ItemModel.AcceptAllChanges()

                        End If

                    End If

                End If

                ' When the item model had no changes, SRC still holds the
                ' BeforeUpdateProcessUserCodeAsync result, so this after-process hook still runs.
                If SRC.Success Then
                    SRC = Await AfterUpdateProcessUserCodeAsync()
                End If

            End Using

        End If

        Return SRC

    End Function

    ''' <summary>
    ''' Handles two cases. For an added or modified item it queues a sync copy and refreshes the
    ''' collection entry. For a deleted item it removes the entry by ID and then queues the sync
    ''' delete.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ActivityLevelProxy As ActivityLevelProxy, LKActivityLevelViewModelCollection As LKActivityLevelViewModelCollection) As Task

        ' Update LK Collection with new Model

        ' Update List Screen (check CurrentDisplayed)... if it, then this record if so, refresh list, else add.

        If Me.ItemModel.WasAddedOrModified Then

            ' The sync copy carries only ActivityLevel, ActivityLevelDsc and Archive, read through
            ' this view model's properties.
            Dim mdl As ActivityLevelModel = New ActivityLevelModel With {
                 .ActivityLevel = Me.ActivityLevel,
                 .ActivityLevelDsc = Me.ActivityLevelDsc,
                .Archive = Me.Archive
            }

            Await ActivityLevelProxy.UpdateActivityLevelToSyncAsync(True, mdl)

            ' Update Lookup if one exists in Library
            If LKActivityLevelViewModelCollection IsNot Nothing Then

                ' The lookup row is refetched from the proxy rather than built locally.
                Dim sLKRC As ServerLKModelReplyContext(Of LKActivityLevelModel) = Await ActivityLevelProxy.ActivityLevelLookupItemAsync(Me.ActivityLevel)

                If sLKRC.Success AndAlso sLKRC.Model IsNot Nothing Then

                    Dim LKItem As Models.LKActivityLevelModel = sLKRC.Model

                    ' A new record gets a fresh lookup view model appended and made current. An
                    ' existing record has its matching entry, found by ID, given the refetched
                    ' model.
                    If Me.ItemModel.WasAdded Then

                        If LKActivityLevelViewModelCollection.VMLK IsNot Nothing Then

                            Dim LKViewModel As New LKActivityLevelViewModel With {
                                .LKActivityLevelModel = LKItem
                            }

                            LKActivityLevelViewModelCollection.VMLK.Add(LKViewModel)

                            Await LKActivityLevelViewModelCollection.SetCurrentLKViewModelAsync(LKViewModel)

                        End If

                    Else

                        If LKActivityLevelViewModelCollection IsNot Nothing AndAlso LKActivityLevelViewModelCollection.VMLK IsNot Nothing Then

                            Dim LKViewModel As LKActivityLevelViewModel = LKActivityLevelViewModelCollection.VMLK.Where(Function(c) c.ID = Me.ActivityLevel).FirstOrDefault

                            If LKViewModel IsNot Nothing Then

                                LKViewModel.LKActivityLevelModel = LKItem

                            End If


                        End If

                    End If

                End If

            End If

        ElseIf Me.ItemModel.WasDeleted Then

            ' Delete Model from LocalLK

            Dim DisplayViewModel As LKActivityLevelViewModel = Nothing

            If LKActivityLevelViewModelCollection IsNot Nothing AndAlso LKActivityLevelViewModelCollection.VMLK IsNot Nothing Then

                DisplayViewModel = LKActivityLevelViewModelCollection.VMLK.Where(Function(c) c.ID = Me.ActivityLevel).FirstOrDefault

                Dim LKItem As Models.LKActivityLevelModel = DisplayViewModel?.LKActivityLevelModel

                LKActivityLevelViewModelCollection.VMLK.Remove(DisplayViewModel)

                ' If the filtered list is left empty, the current item is cleared. Otherwise the
                ' selection is reset to -1.
                If LKActivityLevelViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKActivityLevelViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKActivityLevelViewModelCollection.SetSelectedAsync(-1)
                End If

            End If

            ' The sync delete is queued whether or not a collection was supplied.
            Await ActivityLevelProxy.DeleteActivityLevelToSyncAsync(True, Me.ActivityLevel)

        End If

    End Function


    ''' <summary>
    ''' Sync-only variant: it queues the same update or delete as the overload above but never
    ''' touches a lookup collection.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ActivityLevelProxy As ActivityLevelProxy) As Task

        ' Update LK Collection with new Model

        ' Update List Screen (check CurrentDisplayed)... if it, then this record if so, refresh list, else add.

        If Me.ItemModel.WasAddedOrModified Then

            Dim mdl As ActivityLevelModel = New ActivityLevelModel With {
                 .ActivityLevel = Me.ActivityLevel,
                 .ActivityLevelDsc = Me.ActivityLevelDsc,
                .Archive = Me.Archive
            }

            Await ActivityLevelProxy.UpdateActivityLevelToSyncAsync(True, mdl)

        ElseIf Me.ItemModel.WasDeleted Then

            Await ActivityLevelProxy.DeleteActivityLevelToSyncAsync(True, Me.ActivityLevel)

        End If

    End Function


    ''' <summary>
    ''' No lookups exist, so the flag is set and True is returned. GetItemAsync stores this result
    ''' in LookupsLoaded too.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        Me.LookupsLoaded = True

        Return Await Task.FromResult(True)

    End Function


#End Region

End Class
