Option Strict On
Option Explicit On


Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.Core
Imports Zendevio.Core.ViewModels
Imports Zendevio.Models
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.DataProxy
Imports System.Collections.ObjectModel

Partial Public Class IssueAreaViewModel
Inherits RecordCardBaseViewModel(Of IssueAreaModel)

#Region "Parent List Lookup Linked Item ViewModel"

    Public ReadOnly Property LKIssueAreaViewModel As LKIssueAreaViewModel
        Get
            ' This returns Nothing when LKViewModel is Nothing, and throws InvalidCastException
            ' when LKViewModel holds a different lookup type.
            Return CType(LKViewModel, LKIssueAreaViewModel)
        End Get
    End Property

#End Region

#Region "GetItem Functions"

    Public Overrides Async Function GetItem(ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The ID is stored first because the parameterless overload fetches by Me.ID.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Boiler Plate code for a GetItem Function Call
        ' If this Function is Overiden or overridden - Make sure the Overriding Function contains the below code ahead of any other code in that Function
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequired reports no refetch, nothing is loaded and ItemModel is left
        ' unchanged.
        If Not UpdateRequired() Then
            Return New ServerReplyContext
        End If
        LookupsLoaded = Await LoadLookups()
        '/ If lookup processing of the above fields must occur before a getitem request - do so here.

        ' Call DataProxy to try to update Database
        BeforeGetItem()
        Dim IssueAreaProxy As New IssueAreaProxy
        Dim r As ServerModelReplyContext(Of IssueAreaModel) = Await IssueAreaProxy.GetIssueAreaAsync(Me.ID, False)

        If (r.Success) Then
            ' A successful call with no model is turned into a not-found failure, so Success
            ' always means ItemModel was replaced.
            If (r.Model Is Nothing) Then
                r.ResultInformation = ""
                r.Success = False
                r.ErrorContext = New ErrorContext(String.Format("IssueArea with ID {0} not found", Me.ID), "", "")
                Return r.ToServerReplyContext()
            End If

            'R.Model contains the IssueArearecord requested for item card
            Me.ItemModel = r.Model

            ' Add code here to process any Linked tables of the IssueAreamodel before Properties are deemed unmodified
            LoadLinkedTables()

            ' Override AfterGetItem of individual ViewModel classes should contain code to establish Depedendant and parent code values.
            AfterGetItem()
            ' An empty property name signals that every property changed. Modified is reset after
            ' this and after AfterGetItem, so values set while loading do not leave the card
            ' dirty.
            Me.RaisePropertyChanged("")
            Me.Modified = False
        End If

        Return r.ToServerReplyContext()
    End Function

#End Region

#Region "LKViewModel initialized"

    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        ' An existing lookup view model is kept as is and nothing is refetched.
        If LKViewModel IsNot Nothing Then
            Return New ServerReplyContext
        End If

        ' Initialize a LKIssueAreaViewModel. All fields that can be populated by this parental Viewmodel will be. 
        Using proxy As New IssueAreaProxy()
            Dim r As ServerLKModelReplyContext(Of LKIssueAreaModel) = Await proxy.IssueAreaLookupItemAsync(Me.ID, False)
            If r.Success Then
                Me.LKViewModel = New LKIssueAreaViewModel With {.LKIssueAreaModel = r.Model}
                Await LoadLookups()
            End If

            Return r
        End Using
    End Function

#End Region

#Region "Save Data"

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' Boiler Plate code for a Update Data Call ' Make sure the Overriding Function contains the below code ahead of any other code in that Function
        Dim r As ServerReplyContext = Me.OKToSave()
        ' This fails before StartScreenUpdate, so no EndScreenUpdate is needed on this path.
        If Not r.Success Then
            Return r
        End If
        ' The OKToSave will also call ConsoleViewmodel.OKToInterrupt - which will prompt for SavedChanges or lose all changes before continuing.

        ' Call DataProxy to try to update Database
        StartScreenUpdate("Updating " & Me.DisplayName, 0)
        r = Await BeforeUpdateUserCode()

        If r.Success Then
            '- Add any code here to optionally to override default BeforeUpdateUserCode
            Dim IssueAreaProxy As New IssueAreaProxy()


            ' The database is only called when the model has pending changes. Otherwise r keeps
            ' the BeforeUpdateUserCode result.
            If Me.ItemModel.IsAddedOrModifiedOrDeleted Then
                UpdateStages += 1
                r = Await IssueAreaProxy.UpdateIssueAreaAsync(Me.ItemModel, False)
                UpdateProgress += 1
                If r.Success Then
                    ' Successful Update of Database -Check for parent list
                    Dim LKIssueAreaVMLVM As LKIssueAreaViewModelCollection = Nothing

                    ' The parent list is only updated when the console's current collection holds
                    ' issue areas. Otherwise it stays Nothing and only sync entries are written.
                    If TypeOf (EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection) Is LKIssueAreaViewModelCollection Then
                        LKIssueAreaVMLVM = CType(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKIssueAreaViewModelCollection)
                    End If


                    ' Override 'AfterUpdateUserCode' to add any code which should execute after updates to the Database.
                    r = Await AfterUpdateUserCode()
                    If r.Success Then
                        ' Successful update of all linked table - clear Modifed property
                        Me.Modified = False

                        ' Sync entries and list updates use the model's Was* flags. They are
                        ' written before the model's changes are accepted at the end of this
                        ' block.
                        Await UpdateLKData(IssueAreaProxy, LKIssueAreaVMLVM)

                        ' Notify Parent List of change to a field in the current record.
                        If LKIssueAreaVMLVM IsNot Nothing Then LKIssueAreaVMLVM.RefreshLookupList()
                        ' This tells bindings on the parent row to refresh.
                        Me.RaisePropertyChanged("LKViewModel")
                        Me.ItemModel.AcceptAllChanges()
                    End If
                End If
            End If
        End If
        ' Add code here to execute after all regular and linked table updates have been made.

        EndScreenUpdate()
        ' On any failure Modified stays set and changes are not accepted, so a retry resends the
        ' same model.
        Return r
    End Function

    Public Async Function UpdateLKData(ByVal IssueAreaProxy As IssueAreaProxy, LKIssueAreaViewModelCollection As LKIssueAreaViewModelCollection) As Task
        ' Boiler Plate code to synchronize this current viewmodel with the LKIssueAreaViewModel in the
        ' Parent list.
        If Me.ItemModel.WasAddedOrModified Then
            ' The sync entry carries the id, description and Archive flag of the saved record.
            Dim IssueAreaL As New syncIssueAreaModel() With {
                    .IssueArea = Me.IssueArea,
                    .IssueAreaDsc = Me.IssueAreaDsc,
                    .Archive = Me.Archive
                }
            Dim syncIssueAreaItem As syncIssueAreaModel = IssueAreaL
            Await IssueAreaProxy.UpdateIssueAreaToSyncAsync(True, syncIssueAreaItem, False)
            If LKIssueAreaViewModelCollection IsNot Nothing Then
                ' The lookup row is re-read from the server after the update. If that read fails
                ' or returns nothing, the list is left unchanged.
                Dim lkr As ServerLKModelReplyContext(Of LKIssueAreaModel) = Await IssueAreaProxy.IssueAreaLookupItemAsync(Me.IssueArea, False)
                If (lkr.Success AndAlso (lkr.Model IsNot Nothing)) Then
                    Dim lkIssueAreamodel As LKIssueAreaModel = lkr.Model
                    ' Check for ItemModel in LKIssueAreaViewModel List
                    If Me.ItemModel.WasAdded Then
                        ' Add a newly created LKIssueAreaViewModel to Collection of LKIssueArea Item Lookups
                        If LKIssueAreaViewModelCollection.vmLK IsNot Nothing Then
                            ' A new row is appended only when vmLK exists. For an update, the
                            ' matching row's model is replaced, and a row not in the list is not
                            ' added.
                            LKIssueAreaViewModelCollection.vmLK.Add(New LKIssueAreaViewModel With {.LKIssueAreaModel = lkIssueAreamodel})
                        End If
                    Else
                        ' Update LKIssueAreaViewModel list copy
                        Dim LKIssueAreaVM As LKIssueAreaViewModel = LKIssueAreaViewModelCollection.vmLK.Where(Function(lk) lk.ID = IssueArea).FirstOrDefault
                        If LKIssueAreaVM IsNot Nothing Then
                            LKIssueAreaVM.LKIssueAreaModel = lkIssueAreamodel
                        End If
                    End If
                End If
            End If
        ElseIf Me.ItemModel.WasDeleted Then
            ' Remove LKIssueAreaViewModel from the list and then insert a delete sync record.
            Dim LKIssueAreaVM As LKIssueAreaViewModel = Nothing
            Dim LKIssueAreamodel As LKIssueAreaModel = Nothing
            If LKIssueAreaViewModelCollection IsNot Nothing Then
                LKIssueAreaVM = LKIssueAreaViewModelCollection.vmLK.Where(Function(lk) lk.ID = IssueArea).FirstOrDefault
                LKIssueAreamodel = LKIssueAreaVM.LKIssueAreaModel
                LKIssueAreaViewModelCollection.vmLK.Remove(LKIssueAreaVM)
            End If
            ' The delete sync entry is written whether or not a parent list was supplied.
            Await IssueAreaProxy.DeleteIssueAreaToSyncAsync(True, Me.IssueArea, False)
        End If
    End Function


    ''' <summary>
    ''' This overload writes sync entries only and does not touch any lookup list.
    ''' </summary>
    Public Async Function UpdateLKData(ByVal IssueAreaProxy As IssueAreaProxy) As Task
        ' Boiler Plate code to synchronize this current viewmodel with the LKIssueAreaViewModel in the
        ' Parent list.
        If Me.ItemModel.WasAddedOrModified Then
            Dim syncIssueAreaItem As New syncIssueAreaModel() With {
                    .IssueArea = Me.IssueArea,
                    .IssueAreaDsc = Me.IssueAreaDsc,
                    .Archive = Me.Archive
                }

            Await IssueAreaProxy.UpdateIssueAreaToSyncAsync(True, syncIssueAreaItem, False)
        ElseIf Me.ItemModel.WasDeleted Then
            ' Insert a SyncdeleteItem for appropriate record in tblIssueArea
            Await IssueAreaProxy.DeleteIssueAreaToSyncAsync(True, Me.IssueArea, False)
        End If
    End Function


#End Region

#Region "LoadLookups"

    ''' <summary>
    ''' This record has no lookups, so loading always reports success.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' Boiler Plate Code to populate all Lookup related properties in viewmodel.
        LookupsLoaded = True
        Return Await Task(Of Boolean).FromResult(True)
    End Function

#End Region

End Class
