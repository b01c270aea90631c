#If ClientType = "WPF" Or ClientType = "Silverlight" Then
Imports System.Windows
#End If
Imports System.Collections.ObjectModel
Imports System.ComponentModel

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core.DataEnums

''' <summary>
''' ViewModel Collection for RemissionEvidence
''' </summary>
''' <remarks></remarks>
Public Class RemissionEvidenceViewModelCollection
    Inherits ListBaseViewModelCollection(Of RemissionEvidenceViewModel)

#Region "Constructor"
    ''' <summary>
    ''' A list on its own, with no root or parent view model (the remission evidence a tuition
    ''' application reads, EnsureRemissionEvidenceLoadedAsync); its caller initialises it.
    ''' </summary>
    Sub New()
        Me.ComplexViewModel = False
    End Sub

    ''' <summary>
    ''' IsDependancyViewModel defaults to True, so the Get methods load lookups only when a caller
    ''' passes False.
    ''' </summary>
    Sub New( _
        ByVal RootViewModel As IUpdateableViewModel, _
        ByVal ParentViewModel As IUpdateableViewModel, _
        Optional ByVal IsDependancyViewModel As Boolean = True)

        ' Set the root viewmodel which is used during update
        Me.SetRootViewModel(RootViewModel)

        ' and set the parent viewmodel
        Me.ParentViewModel = ParentViewModel

        ' and set the IsDependancyViewModel so that update will only occur for the root
        Me.IsDependancyViewModel = IsDependancyViewModel

        ' The false on the set_ComplexViewModel ensures that the Framework doesn't create a new instance of the model object
        Me.ComplexViewModel = False

        ' Instantiate this object
        Me.InitialiseViewModel()

    End Sub

#End Region

#Region "Allow for User Label Descriptions"
    Public ReadOnly Property ActivityID_ColLabel() As String
        Get
            Dim strReturn As String = ""
            ' A user-defined label takes precedence; otherwise the language string is used, with
            ' the text given here as its default. The other label properties follow the same rule.
            If Me.UserGetLabelDsc("ActivityID", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("ActivityID", "Activity ID")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property DateEvidenceProvided_ColLabel() As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetLabelDsc("DateEvidenceProvided", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("DateEvidenceProvided", "Date Evidence Provided")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property FileExtension_ColLabel() As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetLabelDsc("FileExtension", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("FileExtension", "File Extension")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_ColLabel() As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetLabelDsc("GroupMemberID", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("GroupMemberID", "Group Member ID")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property HireID_ColLabel() As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetLabelDsc("HireID", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property LinkURL_ColLabel() As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetLabelDsc("LinkURL", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("LinkURL", "Link URL")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property MediaType_ColLabel() As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetLabelDsc("MediaType", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("MediaType", "Media Type")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property RemissionEvidence_ColLabel() As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetLabelDsc("RemissionEvidence", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("RemissionEvidence", "Remission Evidence")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property RemissionEvidenceDsc_ColLabel() As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetLabelDsc("RemissionEvidenceDsc", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("RemissionEvidenceDsc", "Remission Evidence")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ServiceTypeCategory_ColLabel() As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetLabelDsc("ServiceTypeCategory", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ColLabel() As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetLabelDsc("TuitionApplicant", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            End If
            Return strReturn
        End Get
    End Property

#End Region

#Region "Allow for User Increments on Synced Loading Bar"
    Public Sub IncrementUpdateStages()

        If Me.RootViewModel IsNot Nothing Then
            ' A stage is counted only if at least one item has a pending add, edit or delete, so
            ' collections with nothing to save do not add to the loading bar total.
            If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing _
                                        AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                Me.RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub
#End Region

#Region "Lookup Functions"

    ''' <summary>
    ''' Get single lookup entry
    ''' </summary>
    ''' <param name="ID">RemissionEvidence to lookup</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of RemissionEvidenceViewModel))

        Dim ServerResponse As New ServerObjectReplyContext(Of RemissionEvidenceViewModel)

        Using proxy As New RemissionEvidenceProxy(Me.UseMaster, False)

            ' Get the data
            Dim ServerLKModelReply As ServerLKModelReplyContext(Of LKRemissionEvidenceModel) = Await proxy.RemissionEvidenceLookupItemAsync(ID)

            ' On failure no view model is created and the reply carries the error with no
            ' ReplyObject.
            If ServerLKModelReply.Success = False Then
                ' Error
                ServerResponse.SetError(ServerLKModelReply.ErrorContext, "Unable to retrieve lookup item")
                Return ServerResponse
            End If

            ' load the record from the dataset
            Dim vm As RemissionEvidenceViewModel = New RemissionEvidenceViewModel(Me, True, Nothing, _
                                                                            New LKRemissionEvidenceViewModel() With {.LKRemissionEvidenceModel = ServerLKModelReply.Model}, False)

            Await vm.InitialiseDataloadAsync()

            ServerResponse.ReplyObject = vm

            ' The fetched item becomes the current list item only after its data load has
            ' completed.
            Await Me.SetCurrentListItemAsync(vm)

        End Using
        Return ServerResponse

    End Function

    ''' <summary>
    ''' Get lookup lists
    ''' </summary>
    ''' <returns>List</returns>
    ''' <remarks></remarks>
    Public Async Function GetLookupListAsync( _
            Optional ByVal Predicate As String = "", _
            Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' Clearing happens before the server call, so with ClearList a failed reply leaves the
        ' list empty rather than showing the old items.
        If ClearList Then
            Me.VmList.Clear()
        End If

        Using proxy As New RemissionEvidenceProxy(Me.UseMaster, False)

            Dim ServerLKModelListReply As ServerLKModelListReplyContext(Of LKRemissionEvidenceModel) = Await proxy.RemissionEvidenceLookupAsync(Predicate)

            If ServerLKModelListReply.Success = False Then
                Return ServerLKModelListReply.ToServerReplyContext
            End If

            For Each itm In ServerLKModelListReply.ModelList

                ' Each new view model is given this collection as its parent; the instance itself
                ' is not kept in a variable here.
                Await New RemissionEvidenceViewModel(Me, True, Nothing, _
                                        New LKRemissionEvidenceViewModel() With {.LKRemissionEvidenceModel = itm}, False).InitialiseDataloadAsync()

            Next

        End Using

        ' Unlike the filtered lookup loaders, this one refreshes the collection and selects the
        ' first record.
        Me.RefreshCollectionList(SetCurrentRecordEnum.First)

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Get lookup lists
    ''' </summary>
    ''' <returns>List</returns>
    ''' <remarks></remarks>
    Public Async Function GetLookupByGroupMemberIDAsync( _
            ByVal GroupMemberID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then
            Me.VmList.Clear()
        End If

        Using proxy As New RemissionEvidenceProxy(Me.UseMaster, False)

            Dim ServerLKModelListReply As ServerLKModelListReplyContext(Of LKRemissionEvidenceModel) = Await proxy.RemissionEvidenceLookupByGroupMemberIDAsync(GroupMemberID)

            If ServerLKModelListReply.Success = False Then
                Return ServerLKModelListReply.ToServerReplyContext
            End If

            For Each itm In ServerLKModelListReply.ModelList

                ' When appending, items whose RemissionEvidence is already listed are skipped so
                ' repeated loads do not duplicate rows; with ClearList the list starts empty, so
                ' no check is made.
                If ClearList = False AndAlso Me.VmList.Any(Function(x) x.RemissionEvidence = itm.RemissionEvidence) Then
                    Continue For
                End If

                Await New RemissionEvidenceViewModel(Me, True, Nothing, _
                                        New LKRemissionEvidenceViewModel() With {.LKRemissionEvidenceModel = itm}, False).InitialiseDataloadAsync()

            Next

        End Using

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Get lookup lists
    ''' </summary>
    ''' <returns>List</returns>
    ''' <remarks></remarks>
    Public Async Function GetLookupByHireIDAsync( _
            ByVal HireID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then
            Me.VmList.Clear()
        End If

        Using proxy As New RemissionEvidenceProxy(Me.UseMaster, False)

            Dim ServerLKModelListReply As ServerLKModelListReplyContext(Of LKRemissionEvidenceModel) = Await proxy.RemissionEvidenceLookupByHireIDAsync(HireID)

            If ServerLKModelListReply.Success = False Then
                Return ServerLKModelListReply.ToServerReplyContext
            End If

            For Each itm In ServerLKModelListReply.ModelList

                If ClearList = False AndAlso Me.VmList.Any(Function(x) x.RemissionEvidence = itm.RemissionEvidence) Then
                    Continue For
                End If

                Await New RemissionEvidenceViewModel(Me, True, Nothing, _
                                        New LKRemissionEvidenceViewModel() With {.LKRemissionEvidenceModel = itm}, False).InitialiseDataloadAsync()

            Next

        End Using

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Get lookup lists
    ''' </summary>
    ''' <returns>List</returns>
    ''' <remarks></remarks>
    Public Async Function GetLookupByTuitionApplicantAsync( _
            ByVal TuitionApplicant As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then
            Me.VmList.Clear()
        End If

        Using proxy As New RemissionEvidenceProxy(Me.UseMaster, False)

            Dim ServerLKModelListReply As ServerLKModelListReplyContext(Of LKRemissionEvidenceModel) = Await proxy.RemissionEvidenceLookupByTuitionApplicantAsync(TuitionApplicant)

            If ServerLKModelListReply.Success = False Then
                Return ServerLKModelListReply.ToServerReplyContext
            End If

            For Each itm In ServerLKModelListReply.ModelList

                If ClearList = False AndAlso Me.VmList.Any(Function(x) x.RemissionEvidence = itm.RemissionEvidence) Then
                    Continue For
                End If

                Await New RemissionEvidenceViewModel(Me, True, Nothing, _
                                        New LKRemissionEvidenceViewModel() With {.LKRemissionEvidenceModel = itm}, False).InitialiseDataloadAsync()

            Next

        End Using

        Return New ServerReplyContext

    End Function

#End Region

#Region "Methods to Add/Update/Delete data"

    ''' <summary>
    ''' Return the RemissionEvidenceViewModel for the passed RemissionEvidence
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <returns>ServerReply</returns>
    ''' <remarks></remarks>
    Public Async Function GetItemAsync( _
                ByVal ID As Guid) As Task(Of ServerReplyContext)

        Using proxy As New RemissionEvidenceProxy(Me.UseMaster, False)

            Dim ServerModelReply As ServerModelReplyContext(Of RemissionEvidenceModel) = Await proxy.GetRemissionEvidenceModelAsync(ID)

            If ServerModelReply.Success Then
                If ServerModelReply.Model IsNot Nothing Then
                    ' The list is cleared only once a record is returned; a successful reply with
                    ' no model leaves the existing items in place.
                    Me.VmList.Clear()
                    Await New RemissionEvidenceViewModel(Me, True, ServerModelReply.Model, Nothing, False).InitialiseDataloadAsync()

                    ' if this is root then ensure that all LK's are correctly populated
                    If Me.IsDependancyViewModel = False Then
                        Me.LookupsLoaded = Await Me.LoadLookupsAsync
                    End If

                    ' raise the VMList changed event
                    Me.RaisePropertyChanged("VmList")
                    Me.RaisePropertyChanged("VmFilteredList")

                End If
            End If

            Return ServerModelReply

        End Using

    End Function

    ''' <summary>
    ''' Fills the the RemissionEvidenceViewModelCollection with the RemissionEvidenceModel for the parameters provided in the dataload
    ''' </summary>
    ''' <param name="Offset">Start record of header record to start returning data from, set to zero to ignore</param>
    ''' <param name="Take">The number of header records to return, set ot zero to ignore</param>
    ''' <returns>ServerReply</returns>
    ''' <remarks></remarks>
    Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)

        Using proxy As New RemissionEvidenceProxy(Me.UseMaster, False)

            Dim ServerModelListReply As ServerModelListReplyContext(Of RemissionEvidenceModel) = _
                Await proxy.GetRemissionEvidenceModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

            ' Offset 0 replaces the list and any later offset appends, so paging with Take 50
            ' loads Offset 0, then 50, 100 and so on into one list.
            Await Me.LoadListAsync(ServerModelListReply, (Offset = 0))

            Return ServerModelListReply.ToServerReplyContext()

        End Using

    End Function

    ''' <summary>
    ''' Fills the the RemissionEvidenceViewModelCollection with the RemissionEvidenceModel for the parameters provided in the dataload
    ''' </summary>
    ''' <param name="GroupMemberID">Get the list for the provided record</param>
    ''' <param name="ClearList">if true then clears the current list, use with caution</param>
    ''' <returns>ServerReply</returns>
    ''' <remarks></remarks>
    Public Async Function GetItemsByGroupMemberIDAsync(ByVal GroupMemberID As Guid, _
                                    Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of RemissionEvidenceModel))

        Using proxy As New RemissionEvidenceProxy(Me.UseMaster, False)

            Dim ServerModelListReply As ServerModelListReplyContext(Of RemissionEvidenceModel) = _
                Await proxy.GetRemissionEvidenceModelListByGroupMemberIDAsync(GroupMemberID)

            ' ClearList defaults to False and no duplicate check is made here, unlike the lookup
            ' loaders, so each call appends whatever the server returns.
            Await Me.LoadListAsync(ServerModelListReply, ClearList)

            ' if this is root then ensure that all LK's are correctly populated
            If Me.IsDependancyViewModel = False Then
                ' Lookups are loaded for the root collection whether or not the server reply
                ' succeeded.
                Me.LookupsLoaded = Await Me.LoadLookupsAsync
            End If

            Return ServerModelListReply

        End Using

    End Function

    ''' <summary>
    ''' Fills the the RemissionEvidenceViewModelCollection with the RemissionEvidenceModel for the parameters provided in the dataload
    ''' </summary>
    ''' <param name="HireID">Get the list for the provided record</param>
    ''' <param name="ClearList">if true then clears the current list, use with caution</param>
    ''' <returns>ServerReply</returns>
    ''' <remarks></remarks>
    Public Async Function GetItemsByHireIDAsync(ByVal HireID As Guid, _
                                    Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of RemissionEvidenceModel))

        Using proxy As New RemissionEvidenceProxy(Me.UseMaster, False)

            Dim ServerModelListReply As ServerModelListReplyContext(Of RemissionEvidenceModel) = _
                Await proxy.GetRemissionEvidenceModelListByHireIDAsync(HireID)

            Await Me.LoadListAsync(ServerModelListReply, ClearList)

            ' if this is root then ensure that all LK's are correctly populated
            If Me.IsDependancyViewModel = False Then
                Me.LookupsLoaded = Await Me.LoadLookupsAsync
            End If

            Return ServerModelListReply

        End Using

    End Function

    ''' <summary>
    ''' Fills the the RemissionEvidenceViewModelCollection with the RemissionEvidenceModel for the parameters provided in the dataload
    ''' </summary>
    ''' <param name="TuitionApplicant">Get the list for the provided record</param>
    ''' <param name="ClearList">if true then clears the current list, use with caution</param>
    ''' <returns>ServerReply</returns>
    ''' <remarks></remarks>
    Public Async Function GetItemsByTuitionApplicantAsync(ByVal TuitionApplicant As Guid, _
                                    Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of RemissionEvidenceModel))

        Using proxy As New RemissionEvidenceProxy(Me.UseMaster, False)

            Dim ServerModelListReply As ServerModelListReplyContext(Of RemissionEvidenceModel) = _
                Await proxy.GetRemissionEvidenceModelListByTuitionApplicantAsync(TuitionApplicant)

            Await Me.LoadListAsync(ServerModelListReply, ClearList)

            ' if this is root then ensure that all LK's are correctly populated
            If Me.IsDependancyViewModel = False Then
                Me.LookupsLoaded = Await Me.LoadLookupsAsync
            End If

            Return ServerModelListReply

        End Using

    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of RemissionEvidenceModel),
                                            Optional ByVal ClearList As Boolean = True) As Task

        ' A failed reply returns before clearing, so the current list is kept and no change
        ' notifications are raised.
        If ServerReply.Success = False Then
            Exit Function
        End If

        If ClearList Then
            Me.VmList.Clear()
        End If

        For Each itm As RemissionEvidenceModel In ServerReply.ModelList

            Await New RemissionEvidenceViewModel(Me, True, itm, Nothing, False).InitialiseDataloadAsync()

        Next

        ' raise the VMList changed event
        Me.RaisePropertyChanged("VmList")
        Me.RaisePropertyChanged("VmFilteredList")

    End Function

    ''' <summary>
    ''' Updates the list of dependant ViewModels from the provided ModelList
    ''' </summary>
    ''' <param name="ItemList"></param>
    ''' <remarks></remarks>
    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of RemissionEvidenceModel)) As Task

        Dim itemViewModel As RemissionEvidenceViewModel
        ' ItemList must not be Nothing, since For Each over it would throw.
        For Each Itm As RemissionEvidenceModel In ItemList

            Dim Model As RemissionEvidenceModel = Itm
            ' Items are matched by RemissionEvidence; a match has its model replaced so the
            ' existing view model is reused, and view models not in ItemList are left as they are.
            itemViewModel = (From x In Me.VmList Where x.RemissionEvidence = Model.RemissionEvidence).FirstOrDefault
            If itemViewModel Is Nothing Then
                itemViewModel = New RemissionEvidenceViewModel(Me, True, Model, Nothing, False)
            Else
                itemViewModel.ItemModel = Model
            End If

            ' Initialise the data load
            Await itemViewModel.InitialiseDataloadAsync()

            ' Load the relationships which are linked to this entity
            Await itemViewModel.GetLinkedTablesAsync
        Next

    End Function

#End Region

#Region "Update Complex ViewModel"

    ''' <summary>
    ''' Call the UpdateList on the underlying ModelCollection
    ''' </summary>
    ''' <param name="ObjectStateAction"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function UpdateListAsync( _
            Optional ByVal ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.Update) As Task(Of ServerReplyContext)

        Dim ServerResponse As New ServerReplyContext
        Dim proxy As New RemissionEvidenceProxy(Me.UseMaster, False)
        Dim lstRemissionEvidenceModel As New List(Of RemissionEvidenceModel)
        Dim RemissionEvidenceDeletedList As New List(Of Guid)


        ' PRE-AMBLE #########################################

        ' Call the before update function to set any additional details prior to update
        For Each rvm As RemissionEvidenceViewModel In Me.VmList
            ' Every item runs this hook, even ones with no pending change, and the first failure
            ' returns before anything reaches the server.
            ServerResponse = Await rvm.BeforeUpdateProcessUserCodeAsync
            If ServerResponse.Success = False Then
                Return ServerResponse
            End If
        Next

        ' Call the before update function to set any additional details prior to update
        For Each rvm As RemissionEvidenceViewModel In Me.VmList.Where(Function(x)
                                                                           Return x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)
                                                                       End Function)
            ' Only items needing an update for ObjectStateAction run this hook, and it runs before
            ' RecordList is built, so values it sets are included in the update.
            ServerResponse = Await rvm.BeforeUpdateUserCodeAsync
            If ServerResponse.Success = False Then
                Return ServerResponse
            End If
        Next


        ' UPDATE RECORDS ####################################


        Dim RecordList As List(Of RemissionEvidenceModel) = (From rvm In Me.VmList
                                                     Where rvm.ItemModelBase IsNot Nothing AndAlso rvm.ItemModelBase.IsUpdateRequired(ObjectStateAction)
                                                     Select rvm.ItemModel).ToList

        ' With no pending records the server update, sync and after-update hooks are all skipped,
        ' but the after-update-process hooks below still run for every item.
        If RecordList.Count > 0 Then
            ' update the records
            ServerResponse = Await proxy.UpdateRemissionEvidenceModelListAsync(RecordList)

            If ServerResponse.Success = False Then
                ' A failed list update returns before the lookup refresh and sync, so the sync
                ' store gets nothing from this call.
                Return ServerResponse
            End If

            ' POST UPDATE LINKED MODELS ##########################

            ' refresh the LK of every record which has been added or modified
            If ServerResponse.Success Then
                For Each itm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    ' One lookup call per added or modified item refreshes its lookup data from
                    ' the server; a failed or empty reply leaves the existing lookup model
                    ' unchanged.
                    Dim EntityServerReply As ServerLKModelReplyContext(Of LKRemissionEvidenceModel) = Await proxy.RemissionEvidenceLookupItemAsync(itm.RemissionEvidence)
                    If EntityServerReply.Success AndAlso itm.LKRemissionEvidenceViewModel IsNot Nothing AndAlso EntityServerReply.Model IsNot Nothing Then
                        itm.LKRemissionEvidenceViewModel.LKRemissionEvidenceModel = EntityServerReply.Model
                    End If
                Next
            Else
                Return ServerResponse
            End If


            ' collect the add/edit/deleted lists to sync
            For Each rvm As RemissionEvidenceViewModel In Me.VmList.Where(Function(x)
                                                                               Return x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)
                                                                           End Function)
                ' Items go to the sync store only when their lookup view model exists and has
                ' ModifyProperties set; other items are updated on the server but not synced.
                If rvm.LKRemissionEvidenceViewModel IsNot Nothing AndAlso rvm.LKRemissionEvidenceViewModel.ModifyProperties Then
                    ' Additions and edits copy each field into a new model, while deletions below
                    ' carry only the RemissionEvidence key.
                    If rvm.ItemModel.IsAddedOrModified Then
                        lstRemissionEvidenceModel.Add(New RemissionEvidenceModel With {
                            .RemissionEvidence = rvm.RemissionEvidence,
                            .ActivityID = rvm.ActivityID,
                            .RemissionEvidenceDsc = rvm.RemissionEvidenceDsc,
                            .MediaType = rvm.MediaType,
                            .FileExtension = rvm.FileExtension,
                            .LinkURL = rvm.LinkURL,
                            .DateEvidenceProvided = rvm.DateEvidenceProvided,
                            .ServiceTypeCategory = rvm.ServiceTypeCategory.Value,
                            .TuitionApplicant = rvm.TuitionApplicant,
                            .GroupMemberID = rvm.GroupMemberID,
                            .HireID = rvm.HireID})
                    ElseIf rvm.ItemModelBase.IsDeleted Then
                        RemissionEvidenceDeletedList.Add(rvm.RemissionEvidence)
                    End If
                End If
            Next


            ' add/edit the lists if necessary
            If lstRemissionEvidenceModel.Count > 0 Then
                ' update the records
                ServerResponse = Await proxy.UpdateRemissionEvidenceListToSyncAsync(True, lstRemissionEvidenceModel)

                If ServerResponse.Success = False Then
                    ' A sync failure returns after the main update has already succeeded, leaving
                    ' the after-update hooks unrun and the changes unaccepted.
                    Return ServerResponse
                End If

            End If

            ' Delete the lists if necessary
            If RemissionEvidenceDeletedList.Count > 0 Then

                ServerResponse = Await proxy.DeleteRemissionEvidenceListToSyncAsync(True, RemissionEvidenceDeletedList)

                If ServerResponse.Success = False Then
                    Return ServerResponse
                End If

            End If

            ' POST UPDATE PROCESS #######################################


            ' Call the after update function
            For Each rvm As RemissionEvidenceViewModel In Me.VmList.Where(Function(x)
                                                                              Return x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted
                                                                          End Function)
                ServerResponse = Await rvm.AfterUpdateUserCodeAsync
                If ServerResponse.Success = False Then
                    ' A failing after-update hook jumps past the after-update-process hooks and
                    ' the accept step, so records already written to the server and the sync store
                    ' keep their pending object state.
                    GoTo processresponse
                End If
            Next

            ' Increment the updatestages
            If Me.RootViewModel IsNot Nothing Then
                ' UpdateProgress rises by one per call and only when records were sent, pairing
                ' with the single stage IncrementUpdateStages counts for a collection with pending
                ' changes.
                Me.RootViewModel.UpdateProgress += 1
            End If
        End If

        ' User can over-ride this function to add additional functionality without loosing the functionality above
        For Each rvm As RemissionEvidenceViewModel In Me.VmList
            ServerResponse = Await rvm.AfterUpdateProcessUserCodeAsync
            If ServerResponse.Success = False Then
                'This view model failed to update
                rvm.Modified = False
                ' Modified is cleared only on the failing view model, but the accept step is
                ' skipped for every item, including those whose hooks already ran.
                GoTo processresponse
            End If
        Next


        ' ACCEPT ALL CHANGES IN THIS PARENT VM ##################################


        ' Then call acceptallchanges so that the view will now represent what is at the model
        ' ViewModels supporting delete will be removed from this list when accepted
        For Each rvm As RemissionEvidenceViewModel In Me.VmList.Where(Function(x)
                                                                          Return x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)
                                                                      End Function).ToList

            ' The filter is copied with ToList before the loop so that removing a view model from
            ' VmList below does not change the collection being enumerated, which would throw.
            rvm.ItemModel.AcceptAllChanges()
            If rvm.ItemModel.ObjectState = ObjectStateEnum.Removal Then
                ' Only items whose state becomes Removal after accepting are taken out of the
                ' list; added and edited items stay.
                Me.VmList.Remove(rvm)
            End If

        Next

processresponse:
        Return ServerResponse

    End Function

#End Region

#Region "Get Lookup Types"

    ''' <summary>
    ''' Get the lookup lists needed for this collection object
    ''' </summary>
    ''' <returns>Boolean True</returns>
    ''' <remarks></remarks>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' As this model has no lookups then return true
        Return Await Task.FromResult(True)

    End Function

#End Region

End Class
