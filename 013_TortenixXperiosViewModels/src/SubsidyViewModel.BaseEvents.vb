' Loads, saves and syncs a single subsidy record. The constructor links the view model to its
' collection and lookup view model. GetItemAsync then fetches the model through SubsidyProxy,
' stores it in ItemModel and clears Modified. SaveDataAsync writes ItemModel back through a new
' proxy. After that, UpdateLKDataAsync sends either a copy of the current values or the deletion
' to the sync calls. Lookups count as loaded without any work being done.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Partial Public Class SubsidyViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' With Attach True the instance adds itself to the parent collection's VmList, so attaching
    ''' needs a non-null ParentCollection. ParentViewModel becomes Nothing when there is no
    ''' collection.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As SubsidyViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        Me.ItemTypeDsc = "Subsidys"
        InitialiseViewModel()
    End Sub
    Protected Overrides Sub InitLookupViewModel()
        ' An empty lookup model gives the property getters something to read from before any item
        ' is loaded.
        Dim LK As LKSubsidyViewModel = New LKSubsidyViewModel
        LK.LKSubsidyModel = New LKSubsidyModel
        LKViewModel = LK
    End Sub

    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' Fetches only when nothing is loaded. The id then comes from Subsidy, which reads the
        ' lookup view model's "ID" value.
        If ItemModel Is Nothing Then
            Return Await GetItemAsync(0)
        End If
        Return New ServerReplyContext
    End Function

    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await GetItemAsync(Subsidy, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' If UpdateRequiredAsync reports no fetch is needed, ItemModel is left untouched. Lookups
        ' load only for a stand-alone item, not for one inside a collection.
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        BeforeGetItem()
        Dim Reply As ServerModelReplyContext(Of SubsidyModel) = Await New SubsidyProxy(UseMaster, False).GetSubsidyModelAsync(ID)
        If Reply.Success Then
            ' A successful call that returns no model is turned into a failure, with an error
            ' naming the requested id.
            If Reply.Model Is Nothing Then
                Reply.ResultInformation = ""
                Reply.Success = False
                Reply.ErrorContext = New ErrorContext(String.Format("Subsidy with ID {0} not found", ID), "", "")
                Return Reply.ToServerReplyContext()
            End If
            ItemModel = Reply.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            ' Cleared after the load hooks run, so the freshly fetched item starts unmodified.
            Modified = False
        End If
        Return Reply.ToServerReplyContext()
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
        ' Each step runs only if the one before it succeeded, and the first failing reply is
        ' returned. Modified is cleared and sync data is sent only after the after-update hook
        ' succeeds.
        If Reply.Success Then
            Dim Proxy As New SubsidyProxy(UseMaster, False)
            Reply = Await Proxy.UpdateSubsidyModelAsync(ItemModel)
            If Reply.Success Then
                Reply = Await AfterUpdateUserCodeAsync()
                If Reply.Success Then
                    Modified = False
                    Await UpdateLKDataAsync(Proxy)
                End If
            End If
        End If
        Return Reply
    End Function

    Public Async Function UpdateLKDataAsync(ByVal SubsidyProxy As SubsidyProxy) As Task
        ' Added or modified items send a new SubsidyModel copied from the current property values.
        ' Deleted items send only the id, and any other state sends nothing.
        If ItemModel.WasAddedOrModified() Then
            Dim LKModel As New SubsidyModel With {
                .Subsidy = Subsidy,
                .SubsidyDsc = SubsidyDsc,
                .SubsidyFullDsc = SubsidyFullDsc,
                .SchoolID = SchoolID,
                .SubsidyType = SubsidyType,
                .SubsidyValue = SubsidyValue,
                .SubsidyCoversOutOfSchoolActivity = SubsidyCoversOutOfSchoolActivity,
                .SubsidyCoversTuition = SubsidyCoversTuition,
                .SubsidyCoversHire = SubsidyCoversHire,
                .FromSchoolYear = FromSchoolYear,
                .ToSchoolYear = ToSchoolYear,
                .LimitToOne = LimitToOne,
                .OfferApplicants = OfferApplicants,
                .Archive = Archive
            }
            Await SubsidyProxy.UpdateSubsidyToSyncAsync(True, LKModel)
        ElseIf ItemModel.WasDeleted() Then
            Await SubsidyProxy.DeleteSubsidyToSyncAsync(True, Subsidy)
        End If
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' Reports success without fetching anything.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

End Class
