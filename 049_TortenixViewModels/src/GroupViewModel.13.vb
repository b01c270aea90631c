' Loads and saves a single group record and keeps a separate sync copy and the on-screen lookup
' list in step with it. GetLookupItem fetches the lookup entry once through GroupProxy and then
' loads lookups. Save runs validation, the before-update hook, the server update and the
' after-update hook in order, stopping at the first failed reply. After a successful save,
' UpdateLKData pushes a flattened syncGroupModel or a sync delete. When a group lookup list is on
' the console, it also adds, replaces or removes the matching entry there and resyncs the
' dependant subject rows.
Imports Tortenix.Core.Collections
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class GroupViewModel
    Inherits RecordCardBaseViewModel(Of Models.GroupModel)


#Region "  View Actions  "

#Region "  Get Look up Item  "
    ''' <summary>
    ''' Returns this view with key field populated with initialising data
    ''' </summary>
    ''' <returns>ServerReplyContext</returns>
    ''' <remarks></remarks>
    Public Overrides Async Function GetLookupItem() As System.Threading.Tasks.Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        ' Once LKViewModel is set, the proxy is not called again and a new reply context is
        ' returned in place of a server reply.
        If Me.LKViewModel IsNot Nothing Then
            Return New Tortenix.Xperios.Core.ServerReplyContext
        End If

        ' The Using block disposes the proxy after the reply has been captured and returned.
        Using GroupProxy As New GroupProxy
            Dim LKGroupViewModelCollectionReplyContext As Tortenix.Models.ServerLKModelReplyContext(Of Models.LKGroupModel)

            ' The lookup is keyed on Me.ID and goes through the group proxy.
            LKGroupViewModelCollectionReplyContext = Await GroupProxy.GroupLookupItemAsync(Me.ID, False)

            ' LKViewModel is only set on success, so after a failed lookup it stays Nothing and
            ' the next call tries the server again.
            If LKGroupViewModelCollectionReplyContext.Success Then
                Me.LKViewModel = New LKGroupViewModel With {.LKGroupModel = LKGroupViewModelCollectionReplyContext.Model}
                Await LoadLookups()
            End If

            Return LKGroupViewModelCollectionReplyContext
        End Using

    End Function

#End Region

#Region "  Save  "
    ''' <summary>
    ''' Saves the current view context record to the server data source
    ''' </summary>
    ''' <returns>ServerReplyContext</returns>
    ''' <remarks></remarks>
    Public Overrides Async Function Save() As System.Threading.Tasks.Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim ReplyContext As Tortenix.Xperios.Core.ServerReplyContext

        ' Validation runs before StartScreenUpdate, so a failed check returns without opening a
        ' screen update that would need closing.
        ReplyContext = OKToSave()
        If Not ReplyContext.Success Then Return ReplyContext

        ' Every path from here on reaches EndScreenUpdate at the end, so the screen update is
        ' always closed.
        StartScreenUpdate("Updating " & Me.DisplayName, 0)

        ' A failed before-update hook skips the server call and the sync work, and its reply is
        ' returned as the result.
        ReplyContext = Await BeforeUpdateUserCode()
        If ReplyContext.Success Then

            Dim GroupProxy As New GroupProxy

            ' An unchanged model sends nothing, and the result stays the reply from
            ' BeforeUpdateUserCode.
            If ItemModel.IsAddedOrModifiedOrDeleted Then

                ' UpdateStages and UpdateProgress both move by one around the single server call,
                ' which feeds the progress shown by the screen update.
                UpdateStages += 1
                ReplyContext = Await GroupProxy.UpdateGroupAsync(ItemModel, False)

                UpdateProgress += 1

                If ReplyContext.Success Then

                    Dim LKGroupViewModelCollection As LKGroupViewModelCollection = Nothing
                    ' The console list is only used when it holds groups; otherwise it stays
                    ' Nothing, and the list maintenance below and in UpdateLKData is skipped.
                    If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKGroupViewModelCollection Then
                        LKGroupViewModelCollection = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
                    End If

                    ' The server update has already succeeded at this point, so a failed
                    ' after-update hook leaves Modified set and the changes unaccepted even though
                    ' the data was saved.
                    ReplyContext = Await AfterUpdateUserCode()
                    If ReplyContext.Success Then

                        Me.Modified = False
                        ' UpdateLKData branches on the item model's added, modified or deleted
                        ' state, and it is called here ahead of AcceptAllChanges.
                        Await UpdateLKData(GroupProxy, LKGroupViewModelCollection)

                        If LKGroupViewModelCollection IsNot Nothing Then
                            LKGroupViewModelCollection.RefreshLookupList()

                            Dim GroupSubjectProxy As New GroupSubjectProxy
                            ' Each filtered subject row that has a model is resynced through one
                            ' shared subject proxy; the list is only refreshed after all rows are
                            ' done.
                            For Each GroupSubjectViewModel As GroupSubjectViewModel In Me.GroupSubjectViewModelCollection.vmFilteredList
                                If GroupSubjectViewModel.ItemModel IsNot Nothing Then
                                    Await GroupSubjectViewModel.UpdateLKData(GroupSubjectProxy)
                                End If
                            Next
                            Me.GroupSubjectViewModelCollection.RefreshDependantList()
                        End If

                        ' Raised so that bindings re-read LKViewModel after the lookup list entry
                        ' may have been replaced.
                        RaisePropertyChanged("LKViewModel")
                        Me.ItemModel.AcceptAllChanges()
                    End If
                End If

            End If

        End If

        EndScreenUpdate()
        ' The result is the reply from the last step that ran, whether that step succeeded or
        ' failed.
        Return ReplyContext

    End Function
#End Region

#End Region

#Region "  Sync Functions  "

#Region "Update Sync from LK from Web  "

    ''' <summary>
    ''' Updates the LK Version of this record if webname has been changed. 
    ''' Populates LK properties if it is an existing LK
    ''' </summary>
    ''' <remarks>Called before saving so, we can save the LK changes.</remarks>
    Public Async Function UpdateLKData(GroupProxy As GroupProxy, LKGroupViewModelCollection As LKGroupViewModelCollection) As Task

        If Me.ItemModel.WasAddedOrModified Then

            Dim syncGroupModel, syncGroupModelOriginal As syncGroupModel

            ' The sync copy is built field by field from this view model's properties, so any
            ' field that should be synced must be added here and in the other overload.
            syncGroupModel = New syncGroupModel
            With syncGroupModel
                .GroupID = Me.GroupID
                .GroupDsc = Me.GroupDsc
                .FullDsc = Me.FullDsc
                .Audience = Me.Audience
                .MinimumRequirements = Me.MinimumRequirements
                .Instructions = Me.Instructions
                .Genre = Me.Genre
                .Chargeable = Me.Chargeable
                .ActivityRate = Me.ActivityRate
                .EnrolmentFee = Me.EnrolmentFee
                .VATCode = Me.VATCode
                .GAEnabled = Me.GAEnabled
                .TeacherID = Me.TeacherID
                .Department = Me.Department
                .LedgerCode = Me.LedgerCode
                .CentreID = Me.CentreID
                .ServiceType = Me.ServiceType
                .StartDateOption = Me.StartDateOption.Value
                .AgeFrom = Me.AgeFrom
                .AgeTo = Me.AgeTo
                .IncludeInCatalog = Me.IncludeInCatalog
                .ActivitySection = Me.ActivitySection
                .ActivityLevel = Me.ActivityLevel
                .InstallmentOption = Me.InstallmentOption
                .ImageExists = Me.ImageExists
                .UsePart = Me.UsePart
                .UseMemberNo = Me.UseMemberNo
                .Archive = Me.Archive
            End With
            syncGroupModelOriginal = syncGroupModel


            ' The return value of the sync update is not used, so the list maintenance below runs
            ' whatever the outcome.
            Await GroupProxy.UpdateGroupToSyncAsync(True,
                                      syncGroupModelOriginal,
                                      False)

            'update LKGroupViewModel with possible changes , used in the list 
            If LKGroupViewModelCollection IsNot Nothing Then

                Dim ServerLKModelReplyContext As Models.ServerLKModelReplyContext(Of Models.LKGroupModel)

                ' The lookup entry is fetched again by GroupID so that the list shows the values
                ' the server now holds.
                ServerLKModelReplyContext = Await GroupProxy.GroupLookupItemAsync(Me.GroupID, False)

                If ServerLKModelReplyContext.Success Then

                    If ServerLKModelReplyContext.Model IsNot Nothing Then

                        Dim LKGroupModel = ServerLKModelReplyContext.Model

                        ' A new record is appended to the list only if vmLK exists. An existing
                        ' record has the model of its first entry with the same GroupID swapped
                        ' in, and nothing changes if there is no such entry.
                        If Me.ItemModel.WasAdded Then

                            If LKGroupViewModelCollection.vmLK IsNot Nothing Then
                                LKGroupViewModelCollection.vmLK.Add(New LKGroupViewModel With {.LKGroupModel = LKGroupModel})
                            End If

                        Else
                            Dim LKGroupViewModel As LKGroupViewModel = LKGroupViewModelCollection.vmLK.Where(Function(vm) vm.GroupID = Me.GroupID).FirstOrDefault
                            If LKGroupViewModel IsNot Nothing Then LKGroupViewModel.LKGroupModel = LKGroupModel
                        End If

                    End If

                End If

            End If

        ElseIf Me.ItemModel.WasDeleted Then

            ' For a deleted record, the first list entry with this GroupID is removed when a list
            ' is present. The sync delete is sent in every case.
            Dim LKGroupViewModel As LKGroupViewModel = Nothing

            If LKGroupViewModelCollection IsNot Nothing Then
                LKGroupViewModel = LKGroupViewModelCollection.vmLK.Where(Function(vm) (vm.GroupID = Me.GroupID)).FirstOrDefault
                If LKGroupViewModel IsNot Nothing Then
                    Dim LKGroupModel = LKGroupViewModel.LKGroupModel
                    LKGroupViewModelCollection.vmLK.Remove(LKGroupViewModel)
                End If
            End If

            Await GroupProxy.DeleteGroupToSyncAsync(True, Me.GroupID, False)

        End If

    End Function

#End Region

#Region "Update Sync from LK from Web  "

    ''' <summary>
    ''' Updates the LK Version of this record if webname has been changed. 
    ''' Populates LK properties if it is an existing LK
    ''' </summary>
    ''' <remarks>Called before saving so, we can save the LK changes.</remarks>
    Public Async Function UpdateLKData(GroupProxy As GroupProxy) As Task

        ' Same sync update and delete as the other overload, but with no lookup list to maintain,
        ' so no lookup fetch is made.
        If Me.ItemModel.WasAddedOrModified Then

            Dim syncGroupModel, syncGroupModelOriginal As syncGroupModel

            syncGroupModel = New syncGroupModel
            With syncGroupModel
                .GroupID = Me.GroupID
                .GroupDsc = Me.GroupDsc
                .FullDsc = Me.FullDsc
                .Audience = Me.Audience
                .MinimumRequirements = Me.MinimumRequirements
                .Instructions = Me.Instructions
                .Genre = Me.Genre
                .Chargeable = Me.Chargeable
                .ActivityRate = Me.ActivityRate
                .EnrolmentFee = Me.EnrolmentFee
                .VATCode = Me.VATCode
                .GAEnabled = Me.GAEnabled
                .TeacherID = Me.TeacherID
                .Department = Me.Department
                .LedgerCode = Me.LedgerCode
                .CentreID = Me.CentreID
                .ServiceType = Me.ServiceType
                .StartDateOption = Me.StartDateOption.Value
                .AgeFrom = Me.AgeFrom
                .AgeTo = Me.AgeTo
                .IncludeInCatalog = Me.IncludeInCatalog
                .ActivitySection = Me.ActivitySection
                .ActivityLevel = Me.ActivityLevel
                .InstallmentOption = Me.InstallmentOption
                .ImageExists = Me.ImageExists
                .UsePart = Me.UsePart
                .UseMemberNo = Me.UseMemberNo
                .Archive = Me.Archive
            End With
            syncGroupModelOriginal = syncGroupModel


            Await GroupProxy.UpdateGroupToSyncAsync(True,
                                      syncGroupModelOriginal,
                                      False)

        ElseIf Me.ItemModel.WasDeleted Then

            ' The sync delete is keyed on GroupID alone.
            Await GroupProxy.DeleteGroupToSyncAsync(True, Me.GroupID, False)

        End If

    End Function

#End Region

#End Region

End Class
