' Loads, saves and mirrors a centre record for a record-card view model. GetItem loads the
' lookups, fetches the centre through CentreProxy and then fills linked tables. Save validates,
' runs the before and after user hooks around the server write, then calls UpdateLKData, which
' sends a sync copy and patches the console's shared centre lookup list. AcceptAllChanges runs
' last in Save because UpdateLKData relies on the model's WasAdded, WasModified and WasDeleted
' flags.
Imports System.Data.SqlClient
Imports Zendevio.DataProxy
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class CentreViewModel
    Inherits RecordCardBaseViewModel(Of Tortenix.Models.CentreModel)
    Implements IContactTypeViewModel


    ''' <summary>
    ''' Get a centre model from the database
    ''' </summary>
    ''' <returns></returns>
    <DebuggerStepThrough()>
    Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' Dependants to load into the view model
        Me.IncludeDependantsMask = IncludeDependantsMask

        'Check to see if we need to make the database call
        If Not Me.UpdateRequired() Then
            'No update required.
            ' We most likely have just been saving and don't need to hit the server for an update.
            Return New Tortenix.Xperios.Core.ServerReplyContext()
        End If

        'Load the lookups before we proceed.  This will mean that when the changed event is called for the Lookupindex 
        'Then the selected item is already in the list
        Dim dummy As Boolean = Me.LookupsLoaded
        LookupsLoaded = Await LoadLookups()

        BeforeGetItem()

        Dim proxy As New CentreProxy

        'Get the centre record
        Dim RC As Tortenix.Xperios.Core.ServerModelReplyContext(Of CentreModel) = Await proxy.GetCentreAsync(Me.ID, Me.IncludeContact, False)

        ' On a failed reply the server's RC is returned unchanged, and ItemModel and Modified keep
        ' their previous values.
        If RC.Success Then
            ' A successful reply with no model is turned into a failure, so callers get one error
            ' path; for ID 42 the message reads "Centre with ID 42 not found".
            If RC.Model Is Nothing Then
                RC.ResultInformation = ""
                RC.Success = False
                RC.ErrorContext = New Tortenix.Xperios.Core.ErrorContext(String.Format("Centre with ID {0} not found", Me.ID), "", "")
                Return RC.ToServerReplyContext
            End If

            ' ItemModel is set before LoadLinkedTables and AfterGetItem are called, so both run
            ' against the fetched record.
            Me.ItemModel = RC.Model

            LoadLinkedTables()

            AfterGetItem()


            'Raise the property changed event to mark the viewmodel as not busy
            Me.RaisePropertyChanged("")

            'Model is back in line with database
            Me.Modified = False
        End If
        Return RC.ToServerReplyContext

    End Function

#Region "Lookups"

    ''' <summary>
    ''' Returns an empty reply without calling the server once LKViewModel is set, so the lookup row
    ''' is fetched at most once per view model.
    ''' </summary>
    Public Overrides Async Function GetLookupItem() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        'Get the Lookup Record
        If Me.LKViewModel IsNot Nothing Then Return New Tortenix.Xperios.Core.ServerReplyContext

        Dim L_RC As Tortenix.Models.ServerLKModelReplyContext(Of LKCentreModel)
        ' The Using block disposes the proxy even though the Return sits inside it.
        Using L_Proxy As New CentreProxy
            L_RC = Await L_Proxy.CentreLookupItemAsync(Me.ID, False)

            If L_RC.Success Then
                Me.LKViewModel = New LKCentreViewModel With {.LKCentreModel = L_RC.Model}
                Await LoadLookups()
            End If

            Return L_RC
        End Using
    End Function

#End Region

    Public Overrides Async Function Save() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim RC As Tortenix.Xperios.Core.ServerReplyContext = Me.OKToSave()

        ' A validation failure returns before StartScreenUpdate, so no matching EndScreenUpdate is
        ' needed on that path.
        If Not RC.Success Then
            Return RC
        End If

        ' From here every path reaches EndScreenUpdate below, whatever the hooks or the server
        ' return.
        Me.StartScreenUpdate("Updating " & Me.DisplayName, 0)
        RC = Await BeforeUpdateUserCode()

        If RC.Success Then
            Dim proxy As New Tortenix.DataProxy.CentreProxy

            'Update or insert the ID
            If Me.ItemModel.IsAddedOrModifiedOrDeleted Then
                ' UpdateStages is raised before the server write and UpdateProgress after it, so
                ' the progress display counts this single write as one stage.
                Me.UpdateStages = Me.UpdateStages + 1
                RC = Await proxy.UpdateCentreAsync(Me.ItemModel, False)
                Me.UpdateProgress = Me.UpdateProgress + 1

                If RC.Success Then

                    Dim LKCentreViewModelCollection As LKCentreViewModelCollection = Nothing

                    ' The collection is used only when the console's current lookup list holds
                    ' centres; otherwise it stays Nothing and UpdateLKData only sends the sync
                    ' calls.
                    If TypeOf (EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection) Is LKCentreViewModelCollection Then
                        LKCentreViewModelCollection = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
                    End If

                    RC = Await AfterUpdateUserCode()

                    If RC.Success Then

                        ' Modified is cleared here, but AcceptAllChanges waits until after
                        ' UpdateLKData, because accepting first would clear the added, modified
                        ' and deleted flags it reads.
                        Me.Modified = False
                        Await UpdateLKData(proxy, LKCentreViewModelCollection)

                        If LKCentreViewModelCollection IsNot Nothing Then
                            LKCentreViewModelCollection.RefreshLookupList()
                        End If

                        Me.RaisePropertyChanged("LKViewModel")

                        ' Accept the changes
                        Me.ItemModel.AcceptAllChanges()
                    End If

                End If
            End If
        End If
        Me.EndScreenUpdate()

        Return RC
    End Function


    Public Async Function UpdateLKData(ByVal CentreProxy As CentreProxy, ByVal LKCentreViewModelCollection As LKCentreViewModelCollection) As Task

        ' Added or modified records send a sync copy and refresh their lookup row. Deleted records
        ' are removed from the list and from sync. An unchanged model does neither.
        If Me.ItemModel.WasAddedOrModified Then

            'Set up the "sync" model
            Dim syncCentreModel As New syncCentreModel

            With syncCentreModel
                .CentreID = Me.CentreID
                .Area = Me.Area
                .Manager = Me.Manager
                .FinancialCode = Me.FinancialCode
                .Archive = Me.Archive
                .ArchivedDate = Me.ArchivedDate
            End With

            Await CentreProxy.UpdateCentreToSyncAsync(True, syncCentreModel, False)

            'Wire into live system

            'Get a Lookup Record from the server
            If LKCentreViewModelCollection IsNot Nothing Then
                ' A fresh lookup row is fetched by CentreID so that the list shows the values the
                ' server now holds.
                Dim LKCentreRC As ServerLKModelReplyContext(Of Tortenix.Models.LKCentreModel) = Await CentreProxy.CentreLookupItemAsync(Me.CentreID, False)

                If LKCentreRC.Success Then
                    If LKCentreRC.Model IsNot Nothing Then
                        Dim ThisLKCentreModel As LKCentreModel = LKCentreRC.Model
                        ' A new centre is appended to vmLK. An existing one is found by ID and has
                        ' its model swapped in place, so the list entry keeps its position.
                        If ItemModel.WasAdded Then
                            If LKCentreViewModelCollection.vmLK IsNot Nothing Then
                                LKCentreViewModelCollection.vmLK.Add(New LKCentreViewModel With {.LKCentreModel = ThisLKCentreModel})
                            End If
                        Else
                            Dim ThisLKCentreViewModel As LKCentreViewModel = (From L As LKCentreViewModel In LKCentreViewModelCollection.vmLK Where L.ID = Me.CentreID).FirstOrDefault
                            If ThisLKCentreViewModel IsNot Nothing Then
                                ThisLKCentreViewModel.LKCentreModel = ThisLKCentreModel
                            End If
                        End If
                    End If
                End If
            End If

        Else
            If Me.ItemModel.WasDeleted Then
                Dim LKCentreViewModel As LKCentreViewModel = Nothing

                'Try to remove from the list
                If LKCentreViewModelCollection IsNot Nothing Then
                    ' Matches the list entry on the ID of the record being deleted.
                    LKCentreViewModel = (From L As LKCentreViewModel In LKCentreViewModelCollection.vmLK Where L.ID = Me.CentreID).FirstOrDefault
                    Dim LKCentreModel As LKCentreModel = LKCentreViewModel.LKCentreModel
                    LKCentreViewModelCollection.vmLK.Remove(LKCentreViewModel)
                End If

                ' The sync deletion is sent whether or not a centre lookup list was open.
                Await CentreProxy.DeleteCentreToSyncAsync(True, Me.CentreID, False)

            End If
        End If
    End Function
End Class
