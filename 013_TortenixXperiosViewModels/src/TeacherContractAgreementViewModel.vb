' Loads, saves and sync-queues one teacher contract agreement, and fills the academic year and
' academic year term lookup lists it edits against. GetItemAsync fetches the model through
' TeacherContractAgreementProxy and loads lookups itself only when the item has no parent
' collection. It then runs the linked-table and after-get hooks and clears Modified. SaveDataAsync
' runs the before hook, the proxy update and the after hook in that order and stops at the first
' failed reply. Only then does it clear Modified and pass the same proxy to UpdateLKDataAsync.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TeacherContractAgreementViewModel

#Region "Item Life-Cycles"


    ''' <summary>
    ''' Returns a default reply without any server call when a model is already held; otherwise it
    ''' loads with no dependants. The key comes from TeacherContractAgreement, which reads the ID
    ''' value from the lookup view model while no ItemModel is set.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If (ItemModel IsNot Nothing) Then
            Return New ServerReplyContext()
        End If
        Return Await GetItemAsync(0)
    End Function
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await GetItemAsync(Me.TeacherContractAgreement, IncludeDependantsMask)
    End Function
    ''' <summary>
    ''' UpdateRequiredAsync can veto the load; a fresh default reply then comes back and ItemModel,
    ''' lookups and Modified stay untouched. A successful proxy reply with no model is turned into a
    ''' failure with a not-found ErrorContext naming the key, so callers see Success False instead
    ''' of a null ItemModel.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        If (Await Me.UpdateRequiredAsync()) <> True Then
            Return New ServerReplyContext()
        End If

        ' Items in a collection read the lists held by the collection through the AcademicYearLK
        ' and AcademicYearTermLK getters, so only a standalone item fetches its own.
        ' LoadLookupsAsync always returns True.
        If (Me.ParentCollection Is Nothing) Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        BeforeGetItem()

        Dim ModelReplyContext As Core.ServerModelReplyContext(Of TeacherContractAgreementModel) = Await (New TeacherContractAgreementProxy(UseMaster, False)).GetTeacherContractAgreementModelAsync(ID)
        If (ModelReplyContext.Success) Then
            If (ModelReplyContext.Model Is Nothing) Then
                ModelReplyContext.ResultInformation = ""
                ModelReplyContext.Success = False
                ModelReplyContext.ErrorContext = New ErrorContext($"TeacherContractAgreement with ID {ID} not found", "", "")
                Return ModelReplyContext.ToServerReplyContext()
            End If

            ' The model is stored before the hooks run, so they can read the new values through
            ' the field properties. Modified is cleared after them, so setter calls they make do
            ' not leave the freshly loaded item flagged.
            ItemModel = ModelReplyContext.Model
            Dim vResult As ServerReplyContext = Await LoadLinkedTablesAsync()

            vResult = Await AfterGetItemAsync()
            Modified = False
        End If
        Return ModelReplyContext.ToServerReplyContext()
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext())
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext())
    End Function

    ''' <summary>
    ''' Each stage's reply is checked before the next stage starts. A failing before hook means the
    ''' proxy is never called. A failing update skips the after hook and leaves Modified as it was.
    ''' On success the after hook's reply is returned.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim vResult As ServerReplyContext
        vResult = Await BeforeUpdateUserCodeAsync()
        If (vResult.Success = False) Then
            Return vResult
        End If

        Dim TeacherContractAgreementProxy As TeacherContractAgreementProxy = New TeacherContractAgreementProxy(UseMaster, False)
        vResult = Await TeacherContractAgreementProxy.UpdateTeacherContractAgreementModelAsync(ItemModel)
        If (vResult.Success = False) Then
            Return vResult
        End If
        vResult = Await AfterUpdateUserCodeAsync()
        If (vResult.Success = False) Then
            Return vResult
        End If
        Modified = False

        Await UpdateLKDataAsync(TeacherContractAgreementProxy)
        Return vResult
    End Function

    ''' <summary>
    ''' Added or modified items are sent as a new model built from the five field properties, and
    ''' deleted items by key only. Items with neither flag cause no call. The added/modified test
    ''' comes first, so an item reporting both flags is sent as an update.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(TeacherContractAgreementProxy As TeacherContractAgreementProxy) As Task
        If (Me.ItemModel.WasAddedOrModified) Then
            Dim TeacherContractAgreementItemModel As Models.TeacherContractAgreementModel = New TeacherContractAgreementModel() With
                    {
                        .TeacherContractAgreement = Me.TeacherContractAgreement _
                        , .TeacherContract = Me.TeacherContract _
                        , .AcademicYear = Me.AcademicYear _
                        , .AcademicYearTerm = Me.AcademicYearTerm _
                        , .AgreementDate = Me.AgreementDate
                    }
            Await TeacherContractAgreementProxy.UpdateTeacherContractAgreementToSyncAsync(True, TeacherContractAgreementItemModel)
        ElseIf (Me.ItemModel.WasDeleted) Then
            Await TeacherContractAgreementProxy.DeleteTeacherContractAgreementToSyncAsync(True, Me.TeacherContractAgreement)
        End If
    End Function


#End Region

#Region "Foreign Key Lookup Collection Loads"

    ''' <summary>
    ''' The flag is set before the first await, so a call that arrives while the fetch is still
    ''' running skips the fetch. LoadLookupsCompletedAsync runs and True is returned on every call,
    ''' even when nothing was fetched. ConfigureAwait(False) means the code after each await,
    ''' including the RaisePropertyChanged calls, is not forced back onto the caller's
    ''' synchronization context.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Not Me.LookupsLoaded Then

            Me.LookupsLoaded = True

            Dim ReplyContext As ServerLKModelListReplyContext(Of LKAcademicYearModel) = Await (New AcademicYearProxy(UseMaster, False)).AcademicYearLookupAsync("").ConfigureAwait(False)
            Dim vList As List(Of LKAcademicYearViewModel) = New List(Of LKAcademicYearViewModel)()
            If ReplyContext.Success Then
                For Each LKAcademicYearItemModel In ReplyContext.ModelList
                    vList.Add(New LKAcademicYearViewModel() With {.LKAcademicYearModel = LKAcademicYearItemModel})
                Next
                Me.AcademicYearLK = vList
            Else
                Me.AcademicYearLK = New List(Of LKAcademicYearViewModel)()
            End If
            Me.RaisePropertyChanged(NameOf(Me.AvailableAcademicYearLK))
            Me.RaisePropertyChanged("AcademicYear_DisplayName")

            Dim ReplyContext0 As ServerLKModelListReplyContext(Of LKAcademicYearTermModel) = Await (New AcademicYearTermProxy(UseMaster, False)).AcademicYearTermLookupAsync("").ConfigureAwait(False)
            Dim vList0 As List(Of LKAcademicYearTermViewModel) = New List(Of LKAcademicYearTermViewModel)()
            If ReplyContext0.Success Then
                For Each LKAcademicYearTermItemModel In ReplyContext0.ModelList
                    vList0.Add(New LKAcademicYearTermViewModel() With {.LKAcademicYearTermModel = LKAcademicYearTermItemModel})
                Next
                Me.AcademicYearTermLK = vList0
            Else
                Me.AcademicYearTermLK = New List(Of LKAcademicYearTermViewModel)()
            End If
            Me.RaisePropertyChanged(NameOf(Me.AvailableAcademicYearTermLK))
            Me.RaisePropertyChanged("AcademicYearTerm_DisplayName")
        End If

        Await LoadLookupsCompletedAsync()
        Return True
    End Function

#End Region


End Class
