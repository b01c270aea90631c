' Holds a list of SLAHistoryViewModel items loaded through SLAHistoryProxy, along with column
' header labels and three lookup lists for academic year terms, purchases and SLAs. Each fetch
' method calls the proxy and hands a successful reply to LoadListAsync, or builds a single item.
' It then raises change notifications for VmList and VmFilteredList, and a stand-alone collection
' then loads its lookups once. IsDependancyViewModel decides where lookups come from: a dependant
' collection reads them by name from ParentViewModel, and a stand-alone one uses its own fields,
' which LoadLookupsAsync fills. UpdateListAsync sends changed items to the server in one batch,
' runs each item's after-update code, then accepts changes and removes deleted items.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class SLAHistoryViewModelCollection
    Inherits ListBaseViewModelCollection(Of SLAHistoryViewModel)

#Region " Members "
    ''' <summary>
    ''' Backing list for a stand-alone collection only. While IsDependancyViewModel is True the
    ''' AcademicYearTermLK getter ignores this field, though the setter still writes it.
    ''' </summary>
    Private m_AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)

    ''' <summary>
    ''' Backing list for PurchaseLK. It is read only when the collection is not dependant.
    ''' </summary>
    Private m_PurchaseLK As List(Of LKPurchaseViewModel)

    ''' <summary>
    ''' Backing list for SLALK. It is read only when the collection is not dependant.
    ''' </summary>
    Private m_SLALK As List(Of LKSLAViewModel)

#End Region

#Region " Constructors "
    ''' <summary>
    ''' Root, parent and the dependency flag are all set before InitialiseViewModel runs, so
    ''' initialisation sees them in place. IsDependancyViewModel defaults to True, which makes every
    ''' lookup property read from ParentViewModel unless the caller passes False.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel,
                   ParentViewModel As IUpdateableViewModel,
                   Optional IsDependancyViewModel As Boolean = True)

        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel

        Me.ComplexViewModel = False

        Me.InitialiseViewModel()
    End Sub

#End Region

#Region " Column Label Properties "

    ''' <summary>
    ''' Each *_ColLabel property does the same two-step lookup. UserGetLabelDsc is tried first with
    ''' the column key, and only when it returns False is XperiosLanguage asked for the same key,
    ''' passing the display text as the second argument. For example, with no user label for
    ''' "AcademicYear", the result comes from GetLanguageString("AcademicYear", "Academic Year").
    ''' </summary>
    Public ReadOnly Property AcademicYear_ColLabel As String
        Get
            Dim LabelDsc As String = ""

            Dim FoundLabel As Boolean = Me.UserGetLabelDsc("AcademicYear", LabelDsc)

            If FoundLabel = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_ColLabel As String
        Get
            Dim LabelDsc As String = ""

            Dim FoundLabel As Boolean = Me.UserGetLabelDsc("AcademicYearTerm", LabelDsc)

            If FoundLabel = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ColLabel As String
        Get
            Dim LabelDsc As String = ""

            Dim FoundLabel As Boolean = Me.UserGetLabelDsc("ActivityPlan", LabelDsc)

            If FoundLabel = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Cost_ColLabel As String
        Get
            Dim LabelDsc As String = ""

            Dim FoundLabel As Boolean = Me.UserGetLabelDsc("Cost", LabelDsc)

            If FoundLabel = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Duration_ColLabel As String
        Get
            Dim LabelDsc As String = ""

            Dim FoundLabel As Boolean = Me.UserGetLabelDsc("Duration", LabelDsc)

            If FoundLabel = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property FinishDate_ColLabel As String
        Get
            Dim LabelDsc As String = ""

            Dim FoundLabel As Boolean = Me.UserGetLabelDsc("FinishDate", LabelDsc)

            If FoundLabel = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If

            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Same two-step lookup as the labels above, keyed on "HireID".
    ''' </summary>
    Public ReadOnly Property HireID_ColLabel As String
        Get
            Dim LabelDsc As String = ""

            Dim FoundLabel As Boolean = Me.UserGetLabelDsc("HireID", LabelDsc)

            If FoundLabel = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            End If

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property NoOfSessions_ColLabel As String
        Get
            Dim LabelDsc As String = ""

            Dim FoundLabel As Boolean = Me.UserGetLabelDsc("NoOfSessions", LabelDsc)

            If FoundLabel = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("NoOfSessions", "No Of Sessions")
            End If

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property PurchaseID_ColLabel As String
        Get
            Dim LabelDsc As String = ""

            Dim FoundLabel As Boolean = Me.UserGetLabelDsc("PurchaseID", LabelDsc)

            If FoundLabel = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("PurchaseID", "Purchase ID")
            End If

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Quantity_ColLabel As String
        Get
            Dim LabelDsc As String = ""

            Dim FoundLabel As Boolean = Me.UserGetLabelDsc("Quantity", LabelDsc)

            If FoundLabel = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Quantity", "Quantity")
            End If

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property SessionNo_ColLabel As String
        Get
            Dim LabelDsc As String = ""

            Dim FoundLabel As Boolean = Me.UserGetLabelDsc("SessionNo", LabelDsc)

            If FoundLabel = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("SessionNo", "Session No")
            End If

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property SLA_ColLabel As String
        Get
            Dim LabelDsc As String = ""

            Dim FoundLabel As Boolean = Me.UserGetLabelDsc("SLA", LabelDsc)

            If FoundLabel = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("SLA", "SLA")
            End If

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property SLAHistory_ColLabel As String
        Get
            Dim LabelDsc As String = ""

            Dim FoundLabel As Boolean = Me.UserGetLabelDsc("SLAHistory", LabelDsc)

            If FoundLabel = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("SLAHistory", "SLAHistory")
            End If

            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' The key passed to both lookups is "SLALineDsc", while the text passed to GetLanguageString
    ''' is "SLALine".
    ''' </summary>
    Public ReadOnly Property SLALineDsc_ColLabel As String
        Get
            Dim LabelDsc As String = ""

            Dim FoundLabel As Boolean = Me.UserGetLabelDsc("SLALineDsc", LabelDsc)

            If FoundLabel = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("SLALineDsc", "SLALine")
            End If

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property StartDateTime_ColLabel As String
        Get
            Dim LabelDsc As String = ""

            Dim FoundLabel As Boolean = Me.UserGetLabelDsc("StartDateTime", LabelDsc)

            If FoundLabel = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            End If

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property TeacherNames_ColLabel As String
        Get
            Dim LabelDsc As String = ""

            Dim FoundLabel As Boolean = Me.UserGetLabelDsc("TeacherNames", LabelDsc)

            If FoundLabel = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("TeacherNames", "Teacher Names")
            End If

            Return LabelDsc
        End Get
    End Property

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Adds exactly one stage to the root view model when at least one item has a model that is
    ''' added, modified or deleted, however many such items there are. With three changed items
    ''' UpdateStages still rises by 1, and UpdateListAsync likewise adds at most 1 to UpdateProgress
    ''' per call. Items with no model are never counted.
    ''' </summary>
    Public Overloads Sub IncrementUpdateStages()
        ' With no root view model there is nothing to increment, so the method does nothing.
        If Me.RootViewModel Is Nothing = False Then
            If Me.VmList.Where(Function(x) (x.ItemModelBase Is Nothing = False AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted())).Count <> 0 Then Me.RootViewModel.UpdateStages += 1
        End If
    End Sub

#End Region

#Region "Parent ViewModel Properties "

    ''' <summary>
    ''' A dependant collection fetches this list from ParentViewModel through GetValue under the
    ''' name "AcademicYearTermLK". Assigning it while dependant only changes the local field, which
    ''' the getter does not read in that mode.
    ''' </summary>
    Public Property AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKAcademicYearTermViewModel))("AcademicYearTermLK")
            Else
                Return Me.m_AcademicYearTermLK
            End If
        End Get
        Set(value As List(Of LKAcademicYearTermViewModel))
            Me.m_AcademicYearTermLK = value
        End Set
    End Property

    ''' <summary>
    ''' A stand-alone collection passes its full AcademicYearTermLK list to FilterLookup with the
    ''' key "AcademicYearTerm", and a dependant one takes the parent's "AvailableAcademicYearTermLK"
    ''' instead. LoadLookupsAsync raises a change notification for this property after replacing the
    ''' list, so bound controls re-read it.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKAcademicYearTermViewModel))("AvailableAcademicYearTermLK")
            Else
                Return Me.FilterLookup(Of LKAcademicYearTermViewModel)("AcademicYearTerm", AcademicYearTermLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same source rule as AcademicYearTermLK: the parent's "PurchaseLK" when dependant, the local
    ''' field otherwise.
    ''' </summary>
    Public Property PurchaseLK As List(Of LKPurchaseViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKPurchaseViewModel))("PurchaseLK")
            Else
                Return Me.m_PurchaseLK
            End If
        End Get
        Set(value As List(Of LKPurchaseViewModel))
            Me.m_PurchaseLK = value
        End Set
    End Property

    ''' <summary>
    ''' Filters PurchaseLK under the key "Purchase" for a stand-alone collection, and otherwise
    ''' returns the parent's "AvailablePurchaseLK".
    ''' </summary>
    Public ReadOnly Property AvailablePurchaseLK As List(Of LKPurchaseViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKPurchaseViewModel))("AvailablePurchaseLK")
            Else
                Return Me.FilterLookup(Of LKPurchaseViewModel)("Purchase", PurchaseLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same source rule as the other lookups: the parent's "SLALK" when dependant, the local field
    ''' otherwise.
    ''' </summary>
    Public Property SLALK As List(Of LKSLAViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKSLAViewModel))("SLALK")
            Else
                Return Me.m_SLALK
            End If
        End Get
        Set(value As List(Of LKSLAViewModel))
            Me.m_SLALK = value
        End Set
    End Property

    ''' <summary>
    ''' Filters SLALK under the key "SLA" for a stand-alone collection, and otherwise returns the
    ''' parent's "AvailableSLALK".
    ''' </summary>
    Public ReadOnly Property AvailableSLALK As List(Of LKSLAViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKSLAViewModel))("AvailableSLALK")
            Else
                Return Me.FilterLookup(Of LKSLAViewModel)("SLA", SLALK)
            End If
        End Get
    End Property

#End Region

#Region " Public GetItem Methods "

    ''' <summary>
    ''' Fetches one record by ID and, only when the reply succeeds and carries a model, clears the
    ''' list and builds a single item from it. A failed reply or a missing model leaves VmList as it
    ''' was and is returned to the caller unchanged.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

        Dim ServerReply As ServerModelReplyContext(Of Models.SLAHistoryModel) = Await (New DataProxy.SLAHistoryProxy(Me.UseMaster, False)).GetSLAHistoryModelAsync(ID)

        If ServerReply.Success = True AndAlso ServerReply.Model Is Nothing = False Then
            'Clear List
            Me.VmList.Clear()

            ' The item is built with Me as its collection and is not added to VmList in this
            ' method.
            Await (New SLAHistoryViewModel(Me, True, ServerReply.Model, Nothing, False)).InitialiseDataloadAsync()

            'Changed from Non-Dependancy to Dependancy ViewModel
            If Me.IsDependancyViewModel = False Then
                'Load Lookups
                Me.LookupsLoaded = Await Me.LoadLookupsAsync()
            End If

            'Update Front-end UI
            Me.RaisePropertyChanged("VmList")
            ' Both notifications follow the reload, so bindings to the filtered view refresh as
            ' well as those to the raw list.
            Me.RaisePropertyChanged("VmFilteredList")
        End If

        Return ServerReply
    End Function

#Region " Public Get List Methods "

    ''' <summary>
    ''' Loads one page, passing XperiosViewModel.IncludeArchive through to the proxy. The list is
    ''' cleared only when Offset is 0, so Offset 0 starts afresh, while Offset 50 with Take 50
    ''' appends up to 50 more items to those already loaded. Unlike the filtered fetches, this
    ''' method does not load lookups.
    ''' </summary>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

        ' The proxy is disposed when the Using block ends, after the reply has been loaded and
        ' converted.
        Using Proxy As New DataProxy.SLAHistoryProxy(Me.UseMaster, False)

            Dim ServerReply As ServerModelListReplyContext(Of SLAHistoryModel) = Await Proxy.GetSLAHistoryModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

            Await Me.LoadListAsync(ServerReply, Offset = 0)

            Return ServerReply.ToServerReplyContext
        End Using
    End Function

    ''' <summary>
    ''' Loads the records for one academic year term. ClearList defaults to False here, so repeated
    ''' calls append to the existing items unless True is passed. The full list reply is returned
    ''' rather than a ServerReplyContext, so callers can read ModelList directly.
    ''' </summary>
    Public Overloads Async Function GetItemsByAcademicYearTermAsync(AcademicYearTerm As Guid,
                                              Optional ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of Models.SLAHistoryModel))

        Dim ServerReply As ServerModelListReplyContext(Of SLAHistoryModel) = Await (New DataProxy.SLAHistoryProxy(Me.UseMaster, False)).GetSLAHistoryModelListByAcademicYearTermAsync(AcademicYearTerm)

        'Load the list
        Await Me.LoadListAsync(ServerReply, ClearList)

        'Changed from Non-Dependancy to Dependancy ViewModel
        If Me.IsDependancyViewModel = False Then
            'Load Lookups
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        ' By this point LoadLookupsAsync has run for a stand-alone collection; it returns at once
        ' if LookupsLoaded was already True.
        Return ServerReply
    End Function

    ''' <summary>
    ''' Same flow as GetItemsByAcademicYearTermAsync, filtered by activity plan.
    ''' </summary>
    Public Overloads Async Function GetItemsByActivityPlanAsync(ActivityPlan As Guid,
                                              Optional ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of Models.SLAHistoryModel))

        Dim ServerReply As ServerModelListReplyContext(Of SLAHistoryModel) = Await (New DataProxy.SLAHistoryProxy(Me.UseMaster, False)).GetSLAHistoryModelListByActivityPlanAsync(ActivityPlan)

        'Load the list
        Await Me.LoadListAsync(ServerReply, ClearList)

        'Changed from Non-Dependancy to Dependancy ViewModel
        If Me.IsDependancyViewModel = False Then
            'Load Lookups
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return ServerReply
    End Function

    ''' <summary>
    ''' Same flow as the other filtered fetches, keyed on HireID; appends unless ClearList is True.
    ''' </summary>
    Public Overloads Async Function GetItemsByHireIDAsync(HireID As Guid,
                                              Optional ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of Models.SLAHistoryModel))

        Dim ServerReply As ServerModelListReplyContext(Of SLAHistoryModel) = Await (New DataProxy.SLAHistoryProxy(Me.UseMaster, False)).GetSLAHistoryModelListByHireIDAsync(HireID)

        'Load the list
        Await Me.LoadListAsync(ServerReply, ClearList)

        'Changed from Non-Dependancy to Dependancy ViewModel
        If Me.IsDependancyViewModel = False Then
            'Load Lookups
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return ServerReply
    End Function

    ''' <summary>
    ''' Same flow as the other filtered fetches, keyed on PurchaseID.
    ''' </summary>
    Public Overloads Async Function GetItemsByPurchaseIDAsync(PurchaseID As Guid,
                                              Optional ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of Models.SLAHistoryModel))

        Dim ServerReply As ServerModelListReplyContext(Of SLAHistoryModel) = Await (New DataProxy.SLAHistoryProxy(Me.UseMaster, False)).GetSLAHistoryModelListByPurchaseIDAsync(PurchaseID)

        'Load the list
        Await Me.LoadListAsync(ServerReply, ClearList)

        'Changed from Non-Dependancy to Dependancy ViewModel
        If Me.IsDependancyViewModel = False Then
            'Load Lookups
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return ServerReply
    End Function

    ''' <summary>
    ''' Same flow as the other filtered fetches, keyed on the SLA ID.
    ''' </summary>
    Public Overloads Async Function GetItemsBySLAAsync(SLA As Guid,
                                              Optional ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of Models.SLAHistoryModel))

        Dim ServerReply As ServerModelListReplyContext(Of SLAHistoryModel) = Await (New DataProxy.SLAHistoryProxy(Me.UseMaster, False)).GetSLAHistoryModelListBySLAAsync(SLA)

        'Load the list
        Await Me.LoadListAsync(ServerReply, ClearList)

        'Changed from Non-Dependancy to Dependancy ViewModel
        If Me.IsDependancyViewModel = False Then
            'Load Lookups
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return ServerReply
    End Function

    ''' <summary>
    ''' Shared by all list fetches. A failed reply changes nothing and raises no notifications, and
    ''' an empty successful reply with ClearList True just empties the list. Every caller in this
    ''' class passes ClearList explicitly, so its default of True is not used here.
    ''' </summary>
    Private Overloads Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Models.SLAHistoryModel), Optional ClearList As Boolean = True) As Task
        If ServerReply.Success = True Then

            'Clear List
            If ClearList = True Then Me.VmList.Clear()

            'Update List
            For Each Item In ServerReply.ModelList
                ' Each item is created with Me as its collection and initialised before the next
                ' one starts, so items are processed in the order the server returned them.
                Await (New SLAHistoryViewModel(Me, True, Item, Nothing, False)).InitialiseDataloadAsync()
            Next

            'Update Front-end UI
            Me.RaisePropertyChanged("VmList")
            ' Notifications are raised once after the whole batch rather than once per item.
            Me.RaisePropertyChanged("VmFilteredList")
        End If
    End Function

#End Region

#Region " Public Load Dependant Methods "

    ''' <summary>
    ''' Merges models handed down from a parent by matching on the SLAHistory key. A match keeps its
    ''' view model and receives the new model in place, and an unmatched model gets a new view
    ''' model. Items in VmList with no incoming model are left alone, an empty ItemList does
    ''' nothing, and no change notifications are raised here.
    ''' </summary>
    Public Overloads Async Function LoadDependantListAsync(ItemList As List(Of Models.SLAHistoryModel)) As Task

        'List is populated from a Parent ViewModel
        For Each m In ItemList

            ' If several items share the key, FirstOrDefault picks the first one in list order.
            Dim v As SLAHistoryViewModel = Me.VmList.Where(Function(x) x.SLAHistory = m.SLAHistory).FirstOrDefault

            If v Is Nothing Then
                v = New SLAHistoryViewModel(Me, True, m, Nothing, False)
            Else
                v.ItemModel = m
            End If

            'Initialise item
            Await v.InitialiseDataloadAsync()

            ' Linked tables are read only after the item's own initialisation has finished.
            Await v.GetLinkedTablesAsync()
        Next
    End Function

#End Region

#End Region

#Region " Public Update List Methods  "

    ''' <summary>
    ''' Saves in stages. It collects models that need an update for the given ObjectStateAction and
    ''' sends them in one batch. It then runs AfterUpdateUserCodeAsync for changed items and
    ''' AfterUpdateProcessUserCodeAsync for every item, and last accepts changes. Any failed step
    ''' returns its reply at once, so nothing is accepted and deleted items stay in VmList.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.Insert_Update_and_Delete) As Task(Of Core.ServerReplyContext)

        ' When VmList is empty this fresh reply is what gets returned; otherwise the last item's
        ' after-process reply replaces it.
        Dim ServerReply As New ServerReplyContext

        Dim Proxy As New DataProxy.SLAHistoryProxy(Me.UseMaster, False)

        ' Items with no model are skipped, and IsUpdateRequired decides, item by item, whether its
        ' state matches the requested ObjectStateAction.
        Dim vmCol As IEnumerable(Of SLAHistoryViewModel) = Me.VmList.Where(Function(SLAHistoryViewModel) (SLAHistoryViewModel.ItemModelBase Is Nothing = False AndAlso SLAHistoryViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)))

        Dim lst As List(Of SLAHistoryModel) = vmCol.Select(Function(SLAHistoryViewModel) SLAHistoryViewModel.ItemModel).ToList

        ' With nothing to send, the server call, the after-update hooks and the UpdateProgress
        ' increment are skipped, but the after-process hooks below still run.
        If lst.Count > 0 Then
            'Update List
            ServerReply = Await Proxy.UpdateSLAHistoryModelListAsync(lst)

            If ServerReply.Success = False Then Return ServerReply

            ' This pass filters with WasAddedOrModifiedOrDeleted rather than the IsUpdateRequired
            ' test used for the batch, so its items need not be exactly those sent.
            For Each v In Me.VmList.Where(Function(x) (x.ItemModelBase Is Nothing = False AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted()))
                ServerReply = Await v.AfterUpdateUserCodeAsync()

                If ServerReply.Success = False Then Return ServerReply
            Next

            ' Progress rises by one per non-empty batch, not per item.
            If Me.RootViewModel Is Nothing = False Then Me.RootViewModel.UpdateProgress += 1
        End If

        For Each v In Me.VmList
            ServerReply = Await v.AfterUpdateProcessUserCodeAsync()

            ' Only the failing item has Modified set to False before returning. Items after it in
            ' the list are not processed, and no changes are accepted.
            If ServerReply.Success = False Then
                v.Modified = False
                Return ServerReply
            End If
        Next

        'Accept all changes
        For Each v In Me.VmList.Where(Function(x) (x.ItemModelBase Is Nothing = False AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))).ToList
            v.ItemModel.AcceptAllChanges()
            ' The Deleted state is read after AcceptAllChanges, so only items that still report
            ' Deleted at that point leave the list.
            If v.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then Me.VmList.Remove(v)
        Next

        Return ServerReply
    End Function

#End Region

#Region " Public Custom Methods "

    ''' <summary>
    ''' Runs once until LookupsLoaded is reset. The first call fills the three lookups in turn, each
    ''' from its own proxy, and later calls return at once. A dependant collection loads nothing,
    ''' because its lookup properties read from the parent, yet it is still marked as loaded.
    ''' LookupsLoaded becomes True even when a request fails, so a later call will not retry it.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Me.LookupsLoaded = False Then
            If Me.IsDependancyViewModel = False Then

                Dim AcademicYearTermLKSRvm As Core.ServerLKModelListReplyContext(Of Models.LKAcademicYearTermModel) = Await (New DataProxy.AcademicYearTermProxy(Me.UseMaster, False)).AcademicYearTermLookupAsync("")

                Dim AcademicYearTermLKlst As New List(Of LKAcademicYearTermViewModel)
                If AcademicYearTermLKSRvm.Success = True Then
                    For Each m In AcademicYearTermLKSRvm.ModelList
                        AcademicYearTermLKlst.Add(New LKAcademicYearTermViewModel With {.LKAcademicYearTermModel = m})
                    Next

                    Me.AcademicYearTermLK = AcademicYearTermLKlst
                Else
                    ' A failed request leaves an empty list rather than Nothing, so FilterLookup
                    ' and bindings get a list either way.
                    Me.AcademicYearTermLK = New List(Of LKAcademicYearTermViewModel)
                End If
                ' Raised after the list is replaced, so bound controls re-read the filtered list
                ' and the displayed name.
                Me.RaisePropertyChanged("AvailableAcademicYearTermLK")
                Me.RaisePropertyChanged("AcademicYearTerm_DisplayName")

                Dim PurchaseLKSRvm As Core.ServerLKModelListReplyContext(Of Models.LKPurchaseModel) = Await (New DataProxy.PurchaseProxy(Me.UseMaster, False)).PurchaseLookupAsync("")

                Dim PurchaseLKlst As New List(Of LKPurchaseViewModel)
                If PurchaseLKSRvm.Success = True Then
                    For Each m In PurchaseLKSRvm.ModelList
                        PurchaseLKlst.Add(New LKPurchaseViewModel With {.LKPurchaseModel = m})
                    Next

                    Me.PurchaseLK = PurchaseLKlst
                Else
                    ' Same fallback as the other lookups: an empty list when the request fails.
                    Me.PurchaseLK = New List(Of LKPurchaseViewModel)
                End If
                Me.RaisePropertyChanged("AvailablePurchaseLK")
                Me.RaisePropertyChanged("PurchaseID_DisplayName")

                ' Requested only after the purchase lookup finishes; the three calls run one after
                ' another, not in parallel.
                Dim SLALKSRvm As Core.ServerLKModelListReplyContext(Of Models.LKSLAModel) = Await (New DataProxy.SLAProxy(Me.UseMaster, False)).SLALookupAsync("")

                Dim SLALKlst As New List(Of LKSLAViewModel)
                If SLALKSRvm.Success = True Then
                    For Each m In SLALKSRvm.ModelList
                        SLALKlst.Add(New LKSLAViewModel With {.LKSLAModel = m})
                    Next

                    Me.SLALK = SLALKlst
                Else
                    Me.SLALK = New List(Of LKSLAViewModel)
                End If
                ' Notifies the filtered list and display name for the SLA column, as the other two
                ' lookups do.
                Me.RaisePropertyChanged("AvailableSLALK")
                Me.RaisePropertyChanged("SLA_DisplayName")
            End If

            'Set to True when all the Lookups are loaded
            Me.LookupsLoaded = True
        End If

        ' Always True, whether or not any request succeeded, so callers that assign the result to
        ' LookupsLoaded always store True.
        Return True
    End Function

#End Region

End Class
