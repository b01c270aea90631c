' Loads, looks up and saves one debtor record through a DebtorProxy, and keeps a shared debtor
' lookup list in step after each save. GetItem fetches the model only when UpdateRequired is set.
' It loads lookups first and runs the BeforeGetItem and AfterGetItem hooks around the fetch. Save
' is a chain in which each step runs only if the previous reply succeeded: OKToSave, the
' before-update hook, the proxy update, the after-update hook, then UpdateLKData and acceptance of
' changes. Save hands UpdateLKData the proxy it already holds open, plus the console's debtor
' lookup collection when there is one.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy

Partial Public Class DebtorViewModel
    Inherits RecordCardBaseViewModel(Of DebtorModel)
    Implements IContactTypeViewModel

#Region " Methods "

#Region " Data Methods "

    Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' And load the DebtorModel from the primary keys
        With Me
            ' The mask is stored before the UpdateRequired check, so it is kept even when no fetch
            ' happens.
            .IncludeDependantsMask = IncludeDependantsMask
            If (Me.UpdateRequired) Then

                ' The LoadLookups result goes into LookupsLoaded, and the fetch goes ahead
                ' whatever it reports.
                .LookupsLoaded = Await .LoadLookups()
                ' We want the serverreplys for each part so we can report to the user the errors that occurred
                ' at each step.


                ' We should do a BeforeGetItem
                .BeforeGetItem()

                Using DebtorProxy As New DebtorProxy
                    Dim replyContext As ServerModelReplyContext(Of DebtorModel)

                    ' Fetches by ID, and IncludeContact decides whether contact data comes too.
                    ' Every proxy call in this file passes False as its last argument.
                    replyContext = Await DebtorProxy.GetDebtorAsync(.ID, .IncludeContact, False)
                    If replyContext.Success Then
                        ' A successful reply with no model means the ID matched nothing. It
                        ' becomes a failure naming the ID, for example "Debtor with ID 42 not
                        ' found", and is returned before ItemModel is touched, so the current
                        ' model stays.
                        If replyContext.Model Is Nothing Then
                            With replyContext
                                .ResultInformation = ""
                                .Success = False
                                .ErrorContext = New ErrorContext(String.Format("Debtor with ID {0} not found", Me.ID), "", "")
                                Return .ToServerReplyContext
                            End With
                        End If
                        ' The model is assigned before LoadLinkedTables and AfterGetItem run, so
                        ' both work on the freshly fetched record.
                        .ItemModel = replyContext.Model
                        .LoadLinkedTables()

                        ' We should do an AfterGetItem
                        .AfterGetItem()

                        ' An empty property name signals that every bound property changed.
                        ' Modified is cleared afterwards, so a fresh load does not count as
                        ' unsaved edits.
                        .RaisePropertyChanged("")
                        .Modified = False
                    End If

                    ' On failure the proxy's own reply, with its error, is returned and ItemModel
                    ' is left unchanged.
                    Return replyContext.ToServerReplyContext
                End Using

            End If

            ' Returned when no update is required, with no server call.
            Return New ServerReplyContext

        End With

    End Function

#End Region

#Region " Lookup Methods "


    ''' <summary>
    ''' LKViewModel is built only once. When it is already set, a new reply is returned with no
    ''' server call.
    ''' </summary>
    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        With Me
            If .LKViewModel Is Nothing Then

                Using DebtorProxy As New DebtorProxy

                    Dim llr As ServerModelListReplyContext(Of LKDebtorModel)
                    llr = Await DebtorProxy.DebtorLookupByDebtorAsync(.ID, False)

                    ' Only the first entry of the list is used. A failure or an empty list leaves
                    ' LKViewModel as Nothing, so a later call tries again.
                    If llr.Success AndAlso llr.ModelList.Count > 0 Then

                        .LKViewModel = New LKDebtorViewModel With {.LKDebtorModel = llr.ModelList(0)}

                        Await .LoadLookups()

                    End If

                    Return llr

                End Using

            Else

                Return New ServerReplyContext

            End If

        End With

    End Function

#End Region

#Region " Update Methods "

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)

        With Me
            Dim src As ServerReplyContext
            src = .OKToSave
            If src.Success Then

                ' Opened only after OKToSave succeeds. EndScreenUpdate below closes it on every
                ' path that gets this far without throwing.
                .StartScreenUpdate(String.Concat("Updating ", .DisplayName), 0)

                ' BeforeUpdate
                src = Await .BeforeUpdateUserCode()

                ' src is overwritten at each step, so Save returns the reply of the last step
                ' reached. If the model has no pending add, modify or delete, that is the
                ' before-update hook's reply.
                If src.Success Then

                    Using DebtorProxy As New DebtorProxy

                        ' Add, modify or delete the businessmodel depending on its state.
                        If .ItemModel.IsAddedOrModifiedOrDeleted Then
                            ' The stage and progress counters each move by one around the single
                            ' proxy call, for example from 0/0 to 1/1.
                            .UpdateStages += 1
                            src = Await DebtorProxy.UpdateDebtorAsync(.ItemModel, False)

                            .UpdateProgress += 1

                            If src.Success Then

                                Dim vmc As LKDebtorViewModelCollection = Nothing
                                ' The console's collection is used only when it holds debtor
                                ' lookups. Otherwise vmc stays Nothing and UpdateLKData leaves all
                                ' lists alone.
                                If TypeOf (EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection) Is LKDebtorViewModelCollection Then
                                    vmc = CType(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKDebtorViewModelCollection)
                                End If

                                ' AfterUpdate
                                src = Await .AfterUpdateUserCode

                                If src.Success Then

                                    ' Reached only when the after-update hook succeeds. A failing
                                    ' hook leaves Modified set even though the server update went
                                    ' through.
                                    .Modified = False

                                    ' Runs before AcceptAllChanges, so it sees the model's add,
                                    ' modify and delete flags as the update left them.
                                    Await .UpdateLKData(DebtorProxy, vmc)

                                    If Not vmc Is Nothing Then
                                        vmc.RefreshLookupList()
                                    End If

                                    ' Raise the change event incase any of the the notifications have been lost
                                    .RaisePropertyChanged("LKViewModel")

                                    ' Accept all pending changes
                                    .ItemModel.AcceptAllChanges()

                                End If
                            End If
                        End If
                    End Using
                End If
                .EndScreenUpdate()
            End If

            Return src

        End With

    End Function

    ''' <summary>
    ''' Mirrors a saved change into the sync store and the lookup list. An add or modify pushes a
    ''' sync model and then refreshes the list entry. A delete removes the list entry and then
    ''' deletes from sync.
    ''' </summary>
    Public Async Function UpdateLKData(ByVal DebtorProxy As DebtorProxy, ByVal LKDebtorViewModelCollection As LKDebtorViewModelCollection) As Task

        With Me

            ' Special case for the LK.
            ' When a Debtor model gets updated, it needs to update the LK so any parent lists get updated.

            Dim sm As syncDebtorModel
            If .ItemModel.WasAddedOrModified Then

                ' Every field is copied from this view model's own properties.
                sm = New syncDebtorModel With {
                    .Debtor = Me.Debtor, .AccountNo = Me.AccountNo, .DebtorStatus = Me.DebtorStatus, .DebtAllowance = Me.DebtAllowance,
                    .DebtAllowanceDate = Me.DebtAllowanceDate, .DebtAllowanceNotes = Me.DebtAllowanceNotes, .DDStartDate = Me.DDStartDate, .DDSortCode = Me.DDSortCode,
                    .DDAccountNo = Me.DDAccountNo, .DDAccountName = Me.DDAccountName, .DDAmount = Me.DDAmount, .DDRef = Me.DDRef, .GiftAidAgreementDate = Me.GiftAidAgreementDate,
                    .Archive = Me.Archive, .ArchivedDate = Me.ArchivedDate
                }
                Await DebtorProxy.UpdateDebtorToSyncAsync(True, sm, False)

                If Not LKDebtorViewModelCollection Is Nothing Then

                    ' Get the DebtorModel associated with the Debtor Business model
                    Dim replyContext As ServerLKModelReplyContext(Of LKDebtorModel)
                    ' The lookup row is fetched again by the Debtor key, so the list holds the
                    ' server's version of it.
                    replyContext = Await DebtorProxy.DebtorLookupItemAsync(.Debtor, False)

                    If replyContext.Success AndAlso Not replyContext.Model Is Nothing Then
                        Dim dm As LKDebtorModel = replyContext.Model

                        ' A new account is appended to the list. An existing one has its model
                        ' swapped in place, matched by its Debtor key. If nothing matches, the list is
                        ' left as it is.
                        If .ItemModel.WasAdded Then
                            If Not LKDebtorViewModelCollection.vmLK Is Nothing Then
                                LKDebtorViewModelCollection.vmLK.Add(New LKDebtorViewModel With {.LKDebtorModel = dm})
                            End If
                        Else
                            ' The existing row is the one whose ID equals this record's Debtor
                            ' value.
                            Dim lkvm As LKDebtorViewModel = LKDebtorViewModelCollection.vmLK.Where(Function(x) x.ID = .Debtor).FirstOrDefault
                            If Not lkvm Is Nothing Then
                                lkvm.LKDebtorModel = dm
                            End If
                        End If
                    End If
                End If

            ElseIf .ItemModel.WasDeleted Then

                Dim lkvm As LKDebtorViewModel = Nothing
                Dim dm As LKDebtorModel
                If Not LKDebtorViewModelCollection Is Nothing Then
                    lkvm = LKDebtorViewModelCollection.vmLK.Where(Function(x) x.ID = .Debtor).FirstOrDefault
                    If Not lkvm Is Nothing Then
                        dm = lkvm.LKDebtorModel
                        LKDebtorViewModelCollection.vmLK.Remove(lkvm)
                    End If
                End If
                ' Runs whether or not a collection was given or a list entry was found.
                Await DebtorProxy.DeleteDebtorToSyncAsync(True, .Debtor, False)

            End If

        End With

    End Function

#End Region


#End Region

End Class
