' Holds the study member item view models behind a screen, with localised column captions, four
' lookup lists, loading methods and a batch save. Items come from StudyMemberItemProxy either as
' lookup rows (GetLookup* methods, with no full model) or as full models (GetItemAsync,
' GetListAsync and GetItemsBy* via LoadListAsync). With IsDependancyViewModel True, lookup lists
' are read from ParentViewModel by property name and LoadLookupsAsync fetches nothing.
' UpdateListAsync runs before-update hooks, saves changed models in one call, pushes sync lists,
' runs after-update hooks, then accepts changes and drops deleted items. LookupsLoaded makes
' lookup fetching happen at most once.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Public Class StudyMemberItemViewModelCollection
  Inherits ListBaseViewModelCollection(Of StudyMemberItemViewModel)

  ''' <summary>
  ''' InitialiseViewModel is called last, so the root, the parent, the dependency flag and
  ''' ComplexViewModel are already set when it runs.
  ''' </summary>
  Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
    MyBase.SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.IsDependancyViewModel = IsDependancyViewModel
    Me.ComplexViewModel = False
    Me.InitialiseViewModel()
  End Sub

#Region "ColLabels"

  ''' <summary>
  ''' Each caption property first asks UserGetLabelDsc for a user-defined label under its key. Only
  ''' when that returns False does it use the language string for the same key, with the English
  ''' text as the default. For example, with no user label for "Bursary1Amt", Bursary1Amt_ColLabel
  ''' returns the language entry for that key or, failing that, "Bursary 1 Amt".
  ''' </summary>
  Public ReadOnly Property ActivityPlan_ColLabel As String
    Get
      Dim sName As String = ""
      If MyBase.UserGetLabelDsc("ActivityPlan", sName) = False Then
        sName = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
      End If
      Return sName
    End Get
  End Property
  Public ReadOnly Property Bursary1_ColLabel As String
    Get
      Dim sName As String = ""
      If MyBase.UserGetLabelDsc("Bursary1", sName) = False Then
        sName = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
      End If
      Return sName
    End Get
  End Property
  Public ReadOnly Property Bursary1Amt_ColLabel As String
    Get
      Dim sName As String = ""
      If MyBase.UserGetLabelDsc("Bursary1Amt", sName) = False Then
        sName = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
      End If
      Return sName
    End Get
  End Property
  Public ReadOnly Property Bursary2_ColLabel As String
    Get
      Dim sName As String = ""
      If MyBase.UserGetLabelDsc("Bursary2", sName) = False Then
        sName = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
      End If
      Return sName
    End Get
  End Property
  Public ReadOnly Property Bursary2Amt_ColLabel As String
    Get
      Dim sName As String = ""
      If MyBase.UserGetLabelDsc("Bursary2Amt", sName) = False Then
        sName = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
      End If
      Return sName
    End Get
  End Property
  Public ReadOnly Property Cost_ColLabel As String
    Get
      Dim sName As String = ""
      If MyBase.UserGetLabelDsc("Cost", sName) = False Then
        sName = XperiosLanguage.GetLanguageString("Cost", "Cost")
      End If
      Return sName
    End Get
  End Property
  Public ReadOnly Property Discount_ColLabel As String
    Get
      Dim sName As String = ""
      If MyBase.UserGetLabelDsc("Discount", sName) = False Then
        sName = XperiosLanguage.GetLanguageString("Discount", "Discount")
      End If
      Return sName
    End Get
  End Property
  ''' <summary>
  ''' The default text is "Discount", the same as Discount_ColLabel, so both columns show the same
  ''' caption unless a user label or a language entry tells them apart.
  ''' </summary>
  Public ReadOnly Property DiscountDsc_ColLabel As String
    Get
      Dim sName As String = ""
      If MyBase.UserGetLabelDsc("DiscountDsc", sName) = False Then
        sName = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
      End If
      Return sName
    End Get
  End Property
  Public ReadOnly Property Narrative_ColLabel As String
    Get
      Dim sName As String = ""
      If MyBase.UserGetLabelDsc("Narrative", sName) = False Then
        sName = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
      End If
      Return sName
    End Get
  End Property
  Public ReadOnly Property Remission_ColLabel As String
    Get
      Dim sName As String = ""
      If MyBase.UserGetLabelDsc("Remission", sName) = False Then
        sName = XperiosLanguage.GetLanguageString("Remission", "Remission")
      End If
      Return sName
    End Get
  End Property
  Public ReadOnly Property StudyItem_ColLabel As String
    Get
      Dim sName As String = ""
      If MyBase.UserGetLabelDsc("StudyItem", sName) = False Then
        sName = XperiosLanguage.GetLanguageString("StudyItem", "Study Item")
      End If
      Return sName
    End Get
  End Property
  Public ReadOnly Property StudyMember_ColLabel As String
    Get
      Dim sName As String = ""
      If MyBase.UserGetLabelDsc("StudyMember", sName) = False Then
        sName = XperiosLanguage.GetLanguageString("StudyMember", "Study Member")
      End If
      Return sName
    End Get
  End Property
  Public ReadOnly Property StudyMemberItem_ColLabel As String
    Get
      Dim sName As String = ""
      If MyBase.UserGetLabelDsc("StudyMemberItem", sName) = False Then
        sName = XperiosLanguage.GetLanguageString("StudyMemberItem", "Study Member Item")
      End If
      Return sName
    End Get
  End Property
  Public ReadOnly Property Subsidy_ColLabel As String
    Get
      Dim sName As String = ""
      If MyBase.UserGetLabelDsc("Subsidy", sName) = False Then
        sName = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
      End If
      Return sName
    End Get
  End Property

#End Region

  ''' <summary>
  ''' Adds one to the root's UpdateStages only when there is a root and at least one item whose
  ''' model is added, modified or deleted. Items with no model are ignored. Example: with five items
  ''' of which two are modified, UpdateStages goes up by 1, not by 2.
  ''' </summary>
  Public Sub IncrementUpdateStages()
    If Me.RootViewModel Is Nothing Then Exit Sub
    If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count = 0 Then Exit Sub
    Me.RootViewModel.UpdateStages += 1
  End Sub

#Region "Lookup Collections"

  ''' <summary>
  ''' In dependency mode the getter returns the parent's "BursaryLK" value through GetValue. The
  ''' setter still writes the local field, which the getter only reads when IsDependancyViewModel is
  ''' False. The same pattern holds for RemissionLK, StudyItemLK and SubsidyLK.
  ''' </summary>
  Public Property BursaryLK As List(Of LKBursaryViewModel)
    Get
      If Me.IsDependancyViewModel Then Return Me.ParentViewModel.GetValue(Of List(Of LKBursaryViewModel))("BursaryLK")
      Return m_BursaryLK
    End Get
    Set(value As List(Of LKBursaryViewModel))
      m_BursaryLK = value
    End Set
  End Property
  Private m_BursaryLK As List(Of LKBursaryViewModel)

  ''' <summary>
  ''' Either returns the parent's "AvailableBursaryLK" or passes the full BursaryLK list through
  ''' FilterLookup under the key "Bursary". If lookups were never loaded in non-dependency mode,
  ''' BursaryLK is Nothing when it is passed in.
  ''' </summary>
  Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
    Get
      If Me.IsDependancyViewModel Then Return Me.ParentViewModel.GetValue(Of List(Of LKBursaryViewModel))("AvailableBursaryLK")
      Return MyBase.FilterLookup("Bursary", Me.BursaryLK)
    End Get
  End Property
  Public Property RemissionLK As List(Of LKRemissionViewModel)
    Get
      If Me.IsDependancyViewModel Then Return Me.ParentViewModel.GetValue(Of List(Of LKRemissionViewModel))("RemissionLK")
      Return m_RemissionLK
    End Get
    Set(value As List(Of LKRemissionViewModel))
      m_RemissionLK = value
    End Set
  End Property
  Private m_RemissionLK As List(Of LKRemissionViewModel)

  Public ReadOnly Property AvailableRemissionLK As List(Of LKRemissionViewModel)
    Get
      If Me.IsDependancyViewModel Then Return Me.ParentViewModel.GetValue(Of List(Of LKRemissionViewModel))("AvailableRemissionLK")
      Return MyBase.FilterLookup("Remission", Me.RemissionLK)
    End Get
  End Property
  Public Property StudyItemLK As List(Of LKStudyItemViewModel)
    Get
      If Me.IsDependancyViewModel Then Return Me.ParentViewModel.GetValue(Of List(Of LKStudyItemViewModel))("StudyItemLK")
      Return m_StudyItemLK
    End Get
    Set(value As List(Of LKStudyItemViewModel))
      m_StudyItemLK = value
    End Set
  End Property
  Private m_StudyItemLK As List(Of LKStudyItemViewModel)

  Public ReadOnly Property AvailableStudyItemLK As List(Of LKStudyItemViewModel)
    Get
      If Me.IsDependancyViewModel Then Return Me.ParentViewModel.GetValue(Of List(Of LKStudyItemViewModel))("AvailableStudyItemLK")
      Return MyBase.FilterLookup("StudyItem", Me.StudyItemLK)
    End Get
  End Property
  Public Property SubsidyLK As List(Of LKSubsidyViewModel)
    Get
      If Me.IsDependancyViewModel Then Return Me.ParentViewModel.GetValue(Of List(Of LKSubsidyViewModel))("SubsidyLK")
      Return m_SubsidyLK
    End Get
    Set(value As List(Of LKSubsidyViewModel))
      m_SubsidyLK = value
    End Set
  End Property
  Private m_SubsidyLK As List(Of LKSubsidyViewModel)

  Public ReadOnly Property AvailableSubsidyLK As List(Of LKSubsidyViewModel)
    Get
      If Me.IsDependancyViewModel Then Return Me.ParentViewModel.GetValue(Of List(Of LKSubsidyViewModel))("AvailableSubsidyLK")
      Return MyBase.FilterLookup("Subsidy", Me.SubsidyLK)
    End Get
  End Property

#End Region

#Region "Parent View Models"

  Public Property StudyMemberEditViewModel As StudyMemberEditViewModel

#End Region

#Region "Lookup Collection Methods"
  ''' <summary>
  ''' Fetches one lookup row by ID. On failure, the proxy's error context is copied into the reply
  ''' with an empty message and ReplyObject stays unset. On success, the row is wrapped in an
  ''' LKStudyMemberItemViewModel, an item with no full model (Nothing) is built around it and
  ''' initialised, and that item becomes the current list item. The proxy is disposed when the Using
  ''' block ends.
  ''' </summary>
  Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Threading.Tasks.Task(Of ServerObjectReplyContext(Of StudyMemberItemViewModel))
    Dim oServerReply As New ServerObjectReplyContext(Of StudyMemberItemViewModel)
    Using oStudyMemberItemProxy As New StudyMemberItemProxy(Me.UseMaster, False)
      Dim newVM As StudyMemberItemViewModel
      Dim oServerReplyLK As ServerLKModelReplyContext(Of Models.LKStudyMemberItemModel) = Await oStudyMemberItemProxy.StudyMemberItemLookupItemAsync(ID)
      If oServerReplyLK.Success = False Then
        oServerReply.SetError(oServerReplyLK.ErrorContext, "")
        Return oServerReply
      End If
      ' The item is given this collection as its owner and is not added to VmList in this method.
      newVM = New StudyMemberItemViewModel(Me, True, Nothing, New LKStudyMemberItemViewModel() With {.LKStudyMemberItemModel = oServerReplyLK.Model})
      Await newVM.InitialiseDataloadAsync()

      oServerReply.ReplyObject = newVM
      Await Me.SetCurrentListItemAsync(newVM)
    End Using
    Return oServerReply
  End Function

  ''' <summary>
  ''' Predicate is passed to the proxy unchanged, and an empty string is the default. Unlike the
  ''' GetLookupBy* methods, this one does not skip rows already in the list when ClearList is False.
  ''' It is also the only lookup loader that calls RefreshCollectionList afterwards.
  ''' </summary>
  Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Threading.Tasks.Task(Of ServerReplyContext)
    If ClearList = True Then Me.VmList.Clear()
    Using oStudyMemberItemProxy As New StudyMemberItemProxy(Me.UseMaster, False)
      Dim oServerReplyLK As ServerLKModelListReplyContext(Of Models.LKStudyMemberItemModel) = Await oStudyMemberItemProxy.StudyMemberItemLookupAsync(Predicate)
      ' On failure the list has already been cleared when ClearList is True, so the caller is left
      ' with an empty list and the failed reply.
      If oServerReplyLK.Success = False Then Return oServerReplyLK.ToServerReplyContext

      For Each modelLK As Models.LKStudyMemberItemModel In oServerReplyLK.ModelList
        Await New StudyMemberItemViewModel(Me, True, Nothing, New LKStudyMemberItemViewModel() With {.LKStudyMemberItemModel = modelLK}).InitialiseDataloadAsync()
      Next
    End Using

    Me.RefreshCollectionList()
    Return New ServerReplyContext
  End Function
  ''' <summary>
  ''' Loads lookup rows that match one ActivityPlan key. The other GetLookupBy* methods repeat this
  ''' pattern for their own key. None of them calls RefreshCollectionList or raises change
  ''' notifications.
  ''' </summary>
  Public Async Function GetLookupByActivityPlanAsync(ActivityPlan As Guid, Optional ClearList As Boolean = True) As Threading.Tasks.Task(Of ServerReplyContext)
    If ClearList = True Then Me.VmList.Clear()
    Using oStudyMemberItemProxy As New StudyMemberItemProxy(Me.UseMaster, False)
      Dim oServerReplyLK As ServerLKModelListReplyContext(Of Models.LKStudyMemberItemModel) = Await oStudyMemberItemProxy.StudyMemberItemLookupByActivityPlanAsync(ActivityPlan)
      If oServerReplyLK.Success = False Then Return oServerReplyLK.ToServerReplyContext

      For Each modelLK As Models.LKStudyMemberItemModel In oServerReplyLK.ModelList
        ' When appending, rows whose StudyMemberItem key is already in VmList are skipped.
        ' Example: the list holds A and B and the server returns B and C, so only C is added. When
        ' ClearList is True the check is skipped, because the list started empty.
        If ClearList = False AndAlso Me.VmList.Any(Function(x) x.StudyMemberItem = modelLK.StudyMemberItem) = True Then Continue For
        Await New StudyMemberItemViewModel(Me, True, Nothing, New LKStudyMemberItemViewModel() With {.LKStudyMemberItemModel = modelLK}).InitialiseDataloadAsync()
      Next
    End Using

    Return New ServerReplyContext
  End Function
  Public Async Function GetLookupByBursary1Async(Bursary1 As Guid, Optional ClearList As Boolean = True) As Threading.Tasks.Task(Of ServerReplyContext)
    If ClearList = True Then Me.VmList.Clear()
    Using oStudyMemberItemProxy As New StudyMemberItemProxy(Me.UseMaster, False)
      Dim oServerReplyLK As ServerLKModelListReplyContext(Of Models.LKStudyMemberItemModel) = Await oStudyMemberItemProxy.StudyMemberItemLookupByBursary1Async(Bursary1)
      If oServerReplyLK.Success = False Then Return oServerReplyLK.ToServerReplyContext

      For Each modelLK As Models.LKStudyMemberItemModel In oServerReplyLK.ModelList
        If ClearList = False AndAlso Me.VmList.Any(Function(x) x.StudyMemberItem = modelLK.StudyMemberItem) = True Then Continue For
        Await New StudyMemberItemViewModel(Me, True, Nothing, New LKStudyMemberItemViewModel() With {.LKStudyMemberItemModel = modelLK}).InitialiseDataloadAsync()
      Next
    End Using

    Return New ServerReplyContext
  End Function
  Public Async Function GetLookupByBursary2Async(Bursary2 As Guid, Optional ClearList As Boolean = True) As Threading.Tasks.Task(Of ServerReplyContext)
    If ClearList = True Then Me.VmList.Clear()
    Using oStudyMemberItemProxy As New StudyMemberItemProxy(Me.UseMaster, False)
      Dim oServerReplyLK As ServerLKModelListReplyContext(Of Models.LKStudyMemberItemModel) = Await oStudyMemberItemProxy.StudyMemberItemLookupByBursary2Async(Bursary2)
      If oServerReplyLK.Success = False Then Return oServerReplyLK.ToServerReplyContext

      For Each modelLK As Models.LKStudyMemberItemModel In oServerReplyLK.ModelList
        If ClearList = False AndAlso Me.VmList.Any(Function(x) x.StudyMemberItem = modelLK.StudyMemberItem) = True Then Continue For
        Await New StudyMemberItemViewModel(Me, True, Nothing, New LKStudyMemberItemViewModel() With {.LKStudyMemberItemModel = modelLK}).InitialiseDataloadAsync()
      Next
    End Using

    Return New ServerReplyContext
  End Function
  Public Async Function GetLookupByRemissionAsync(Remission As Guid, Optional ClearList As Boolean = True) As Threading.Tasks.Task(Of ServerReplyContext)
    If ClearList = True Then Me.VmList.Clear()
    Using oStudyMemberItemProxy As New StudyMemberItemProxy(Me.UseMaster, False)
      Dim oServerReplyLK As ServerLKModelListReplyContext(Of Models.LKStudyMemberItemModel) = Await oStudyMemberItemProxy.StudyMemberItemLookupByRemissionAsync(Remission)
      If oServerReplyLK.Success = False Then Return oServerReplyLK.ToServerReplyContext

      For Each modelLK As Models.LKStudyMemberItemModel In oServerReplyLK.ModelList
        If ClearList = False AndAlso Me.VmList.Any(Function(x) x.StudyMemberItem = modelLK.StudyMemberItem) = True Then Continue For
        Await New StudyMemberItemViewModel(Me, True, Nothing, New LKStudyMemberItemViewModel() With {.LKStudyMemberItemModel = modelLK}).InitialiseDataloadAsync()
      Next
    End Using

    Return New ServerReplyContext
  End Function
  Public Async Function GetLookupByStudyItemAsync(StudyItem As Guid, Optional ClearList As Boolean = True) As Threading.Tasks.Task(Of ServerReplyContext)
    If ClearList = True Then Me.VmList.Clear()
    Using oStudyMemberItemProxy As New StudyMemberItemProxy(Me.UseMaster, False)
      Dim oServerReplyLK As ServerLKModelListReplyContext(Of Models.LKStudyMemberItemModel) = Await oStudyMemberItemProxy.StudyMemberItemLookupByStudyItemAsync(StudyItem)
      If oServerReplyLK.Success = False Then Return oServerReplyLK.ToServerReplyContext

      For Each modelLK As Models.LKStudyMemberItemModel In oServerReplyLK.ModelList
        If ClearList = False AndAlso Me.VmList.Any(Function(x) x.StudyMemberItem = modelLK.StudyMemberItem) = True Then Continue For
        Await New StudyMemberItemViewModel(Me, True, Nothing, New LKStudyMemberItemViewModel() With {.LKStudyMemberItemModel = modelLK}).InitialiseDataloadAsync()
      Next
    End Using

    Return New ServerReplyContext
  End Function
  Public Async Function GetLookupByStudyMemberAsync(StudyMember As Guid, Optional ClearList As Boolean = True) As Threading.Tasks.Task(Of ServerReplyContext)
    If ClearList = True Then Me.VmList.Clear()
    Using oStudyMemberItemProxy As New StudyMemberItemProxy(Me.UseMaster, False)
      Dim oServerReplyLK As ServerLKModelListReplyContext(Of Models.LKStudyMemberItemModel) = Await oStudyMemberItemProxy.StudyMemberItemLookupByStudyMemberAsync(StudyMember)
      If oServerReplyLK.Success = False Then Return oServerReplyLK.ToServerReplyContext

      For Each modelLK As Models.LKStudyMemberItemModel In oServerReplyLK.ModelList
        If ClearList = False AndAlso Me.VmList.Any(Function(x) x.StudyMemberItem = modelLK.StudyMemberItem) = True Then Continue For
        Await New StudyMemberItemViewModel(Me, True, Nothing, New LKStudyMemberItemViewModel() With {.LKStudyMemberItemModel = modelLK}).InitialiseDataloadAsync()
      Next
    End Using

    Return New ServerReplyContext
  End Function
  Public Async Function GetLookupBySubsidyAsync(Subsidy As Guid, Optional ClearList As Boolean = True) As Threading.Tasks.Task(Of ServerReplyContext)
    If ClearList = True Then Me.VmList.Clear()
    Using oStudyMemberItemProxy As New StudyMemberItemProxy(Me.UseMaster, False)
      Dim oServerReplyLK As ServerLKModelListReplyContext(Of Models.LKStudyMemberItemModel) = Await oStudyMemberItemProxy.StudyMemberItemLookupBySubsidyAsync(Subsidy)
      If oServerReplyLK.Success = False Then Return oServerReplyLK.ToServerReplyContext

      For Each modelLK As Models.LKStudyMemberItemModel In oServerReplyLK.ModelList
        If ClearList = False AndAlso Me.VmList.Any(Function(x) x.StudyMemberItem = modelLK.StudyMemberItem) = True Then Continue For
        Await New StudyMemberItemViewModel(Me, True, Nothing, New LKStudyMemberItemViewModel() With {.LKStudyMemberItemModel = modelLK}).InitialiseDataloadAsync()
      Next
    End Using

    Return New ServerReplyContext
  End Function


#End Region

#Region "CRUD Methods"

  ''' <summary>
  ''' Loads one full item and makes it the only entry in the list, then loads lookups if this
  ''' collection owns them. The reply is returned as received, so callers can read its Model.
  ''' </summary>
  Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
    Dim oRepMod As ServerModelReplyContext(Of Models.StudyMemberItemModel)

    oRepMod = Await New StudyMemberItemProxy(Me.UseMaster, False).GetStudyMemberItemModelAsync(ID)
    ' The failure and empty-model check comes before the Clear, so a failed or empty fetch leaves
    ' the current items in place. A reply that succeeds but has no model is returned as it is.
    If oRepMod.Success = False OrElse oRepMod.Model Is Nothing Then Return oRepMod

    MyBase.VmList.Clear()

    Await New StudyMemberItemViewModel(Me, True, oRepMod.Model).InitialiseDataloadAsync()

    If Me.IsDependancyViewModel = False Then
      ' LoadLookupsAsync returns at once once LookupsLoaded is True, so repeated GetItemAsync
      ' calls do not fetch the lookups again.
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()
    End If

    RaisePropertyChanged("VmList")
    RaisePropertyChanged("VmFilteredList")

    Return oRepMod
  End Function
  ''' <summary>
  ''' Loads one page of items, including archived rows when the global IncludeArchive flag is set.
  ''' Only the first page replaces the list. Example: Offset 0 and Take 50 clears the list and loads
  ''' up to 50 items; Offset 50 and Take 50 then appends the next page. Lookups are not loaded here.
  ''' </summary>
  Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As System.Threading.Tasks.Task(Of ServerReplyContext)
    Dim oRepModList As ServerModelListReplyContext(Of Models.StudyMemberItemModel)

    Using oStudyMemberItemProxy As New StudyMemberItemProxy(Me.UseMaster, False)
      oRepModList = Await oStudyMemberItemProxy.GetStudyMemberItemModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
      Await Me.LoadListAsync(oRepModList, Offset = 0)
      Return oRepModList.ToServerReplyContext
    End Using

  End Function
  ''' <summary>
  ''' ClearList defaults to False here, the opposite of the GetLookupBy* methods, so by default the
  ''' results are appended. LoadListAsync does no duplicate check, so loading the same key twice
  ''' adds its items twice. The other GetItemsBy* methods follow the same pattern for their own key.
  ''' The reply is returned even on failure, in which case the list is left unchanged.
  ''' </summary>
  Public Async Function GetItemsByActivityPlanAsync(ActivityPlan As Guid, Optional ClearList As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of Models.StudyMemberItemModel))
    Dim oRepModList As ServerModelListReplyContext(Of Models.StudyMemberItemModel)

    oRepModList = Await New StudyMemberItemProxy(Me.UseMaster, False).GetStudyMemberItemModelListByActivityPlanAsync(ActivityPlan)
    Await Me.LoadListAsync(oRepModList, ClearList)
    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()
    End If
    Return oRepModList

  End Function
  Public Async Function GetItemsByBursary1Async(Bursary1 As Guid, Optional ClearList As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of Models.StudyMemberItemModel))
    Dim oRepModList As ServerModelListReplyContext(Of Models.StudyMemberItemModel)

    oRepModList = Await New StudyMemberItemProxy(Me.UseMaster, False).GetStudyMemberItemModelListByBursary1Async(Bursary1)
    Await Me.LoadListAsync(oRepModList, ClearList)
    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()
    End If
    Return oRepModList

  End Function
  Public Async Function GetItemsByBursary2Async(Bursary2 As Guid, Optional ClearList As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of Models.StudyMemberItemModel))
    Dim oRepModList As ServerModelListReplyContext(Of Models.StudyMemberItemModel)

    oRepModList = Await New StudyMemberItemProxy(Me.UseMaster, False).GetStudyMemberItemModelListByBursary2Async(Bursary2)
    Await Me.LoadListAsync(oRepModList, ClearList)
    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()
    End If
    Return oRepModList

  End Function
  Public Async Function GetItemsByRemissionAsync(Remission As Guid, Optional ClearList As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of Models.StudyMemberItemModel))
    Dim oRepModList As ServerModelListReplyContext(Of Models.StudyMemberItemModel)

    oRepModList = Await New StudyMemberItemProxy(Me.UseMaster, False).GetStudyMemberItemModelListByRemissionAsync(Remission)
    Await Me.LoadListAsync(oRepModList, ClearList)
    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()
    End If
    Return oRepModList

  End Function
  Public Async Function GetItemsByStudyItemAsync(StudyItem As Guid, Optional ClearList As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of Models.StudyMemberItemModel))
    Dim oRepModList As ServerModelListReplyContext(Of Models.StudyMemberItemModel)

    oRepModList = Await New StudyMemberItemProxy(Me.UseMaster, False).GetStudyMemberItemModelListByStudyItemAsync(StudyItem)
    Await Me.LoadListAsync(oRepModList, ClearList)
    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()
    End If
    Return oRepModList

  End Function
  Public Async Function GetItemsByStudyMemberAsync(StudyMember As Guid, Optional ClearList As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of Models.StudyMemberItemModel))
    Dim oRepModList As ServerModelListReplyContext(Of Models.StudyMemberItemModel)

    oRepModList = Await New StudyMemberItemProxy(Me.UseMaster, False).GetStudyMemberItemModelListByStudyMemberAsync(StudyMember)
    Await Me.LoadListAsync(oRepModList, ClearList)
    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()
    End If
    Return oRepModList

  End Function
  Public Async Function GetItemsBySubsidyAsync(Subsidy As Guid, Optional ClearList As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of Models.StudyMemberItemModel))
    Dim oRepModList As ServerModelListReplyContext(Of Models.StudyMemberItemModel)

    oRepModList = Await New StudyMemberItemProxy(Me.UseMaster, False).GetStudyMemberItemModelListBySubsidyAsync(Subsidy)
    Await Me.LoadListAsync(oRepModList, ClearList)
    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()
    End If
    Return oRepModList

  End Function

  ''' <summary>
  ''' Returns without clearing the list or raising notifications when the reply failed. Otherwise
  ''' each model becomes a full item with this collection as its owner, and the VmList and
  ''' VmFilteredList notifications are raised once at the end rather than once per item.
  ''' </summary>
  Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Models.StudyMemberItemModel), Optional ByVal ClearList As Boolean = True) As System.Threading.Tasks.Task
    If ServerReply.Success = False Then Return
    If ClearList = True Then MyBase.VmList.Clear()

    For Each model As Models.StudyMemberItemModel In ServerReply.ModelList
      Await New StudyMemberItemViewModel(Me, True, model).InitialiseDataloadAsync()
    Next

    RaisePropertyChanged("VmList")
    RaisePropertyChanged("VmFilteredList")
  End Function

  ''' <summary>
  ''' Merges the given models into the list by StudyMemberItem key. An existing item has its
  ''' ItemModel replaced, and a missing key gets a new item. Both kinds are then initialised and
  ''' have their linked tables loaded. Items already in VmList whose keys are not in ItemList are
  ''' left as they are, and no change notifications are raised.
  ''' </summary>
  Public Async Function LoadDependantListAsync(ItemList As List(Of Models.StudyMemberItemModel)) As Threading.Tasks.Task
    For Each model As Models.StudyMemberItemModel In ItemList
      Dim vm As StudyMemberItemViewModel = MyBase.VmList.Where(Function(x) x.StudyMemberItem = model.StudyMemberItem).FirstOrDefault
      If vm Is Nothing = True Then
        vm = New StudyMemberItemViewModel(Me, True, model)
      Else
        vm.ItemModel = model
      End If
      Await vm.InitialiseDataloadAsync()
      Await vm.GetLinkedTablesAsync()
    Next
  End Function
  ''' <summary>
  ''' Stops at the first failing step and returns that reply. Steps already done, including a
  ''' completed server save, are not undone. ObjectStateAction is passed to IsUpdateRequired to
  ''' decide which items count as needing an update.
  ''' </summary>
  Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.NotSet) As Task(Of ServerReplyContext)
    Dim eStateAction As ObjectStateActionEnum = ObjectStateAction
    Dim oResult As New ServerReplyContext
    Dim oProxy As New StudyMemberItemProxy(Me.UseMaster, False)
    Dim ModelList As List(Of Models.StudyMemberItemModel)
    Dim SyncModelList As New List(Of Models.StudyMemberItemModel)
    Dim sDeleteList As New List(Of Guid)

    'Perfom BeforeUpdateProcessUserCode
    For Each oModelVM In Me.VmList
      oResult = Await oModelVM.BeforeUpdateProcessUserCodeAsync()
      If oResult.Success = False Then Return oResult
    Next

    'Perfom BeforeUpdateUserCode
    For Each oModelVM As StudyMemberItemViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(eStateAction))
      oResult = Await oModelVM.BeforeUpdateUserCodeAsync()
      If oResult.Success = False Then Return oResult
    Next

    ' The changed models are collected after both hook loops, so any state change a hook makes
    ' decides whether its item is sent.
    ModelList = (From x In Me.VmList.Where(Function(y) y.ItemModelBase IsNot Nothing AndAlso y.ItemModelBase.IsUpdateRequired(eStateAction))
                Select x.ItemModel).ToList

    'Save the list of items that was added or modified.
    'Note : that deleted newly added elements will be removed as part of the sql set based logic
    If ModelList.Count > 0 Then
      ' All changed models go to the server in one call. When nothing needs updating, the whole
      ' block is skipped: no lookup refresh, sync, after-update hooks or UpdateProgress. The
      ' process hooks and the accept loop below still run.
      oResult = Await oProxy.UpdateStudyMemberItemModelListAsync(ModelList)
      If oResult.Success = False Then Return oResult

      If oResult.Success = True Then
        ' After a successful save, each added or modified item has its lookup row fetched again,
        ' one server call per item. A failed reply, an empty reply or an item without a lookup
        ' view model keeps its old lookup row.
        For Each vm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
          Dim LKModelServerReply = Await oProxy.StudyMemberItemLookupItemAsync(vm.StudyMemberItem)
          If LKModelServerReply.Success = True AndAlso vm.LKStudyMemberItemViewModel Is Nothing = False AndAlso LKModelServerReply.Model Is Nothing = False Then
            vm.LKStudyMemberItemViewModel.LKStudyMemberItemModel = LKModelServerReply.Model
          End If
        Next
      Else
        Return oResult
      End If

      'We need to create a list of ItemModels that have been 
      'updated to sync so that this data is updated in the host database.
      'Note : that we will want to leave the data or database in a sync status
      'In case we lose connection to the server
      Dim oSyncModel As Models.StudyMemberItemModel
      ' Only items whose lookup view model has ModifyProperties set take part in sync. Added or
      ' modified items are copied into new models, and deleted items contribute only their key. A
      ' model that is both added and deleted is checked for added or modified first.
      For Each oModelVM As StudyMemberItemViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(eStateAction))
        If oModelVM.LKStudyMemberItemViewModel IsNot Nothing AndAlso oModelVM.LKStudyMemberItemViewModel.ModifyProperties Then
          If oModelVM.ItemModel.IsAddedOrModified = True Then
            ' A fresh StudyMemberItemModel is filled from the view model's current field values,
            ' rather than passing ItemModel itself to the sync call.
            oSyncModel = New Models.StudyMemberItemModel
            oSyncModel.StudyMemberItem = oModelVM.StudyMemberItem
            oSyncModel.StudyMember = oModelVM.StudyMember
            oSyncModel.StudyItem = oModelVM.StudyItem
            oSyncModel.Narrative = oModelVM.Narrative
            oSyncModel.Cost = oModelVM.Cost
            oSyncModel.Bursary1 = oModelVM.Bursary1
            oSyncModel.Bursary2 = oModelVM.Bursary2
            oSyncModel.Bursary1Amt = oModelVM.Bursary1Amt
            oSyncModel.Bursary2Amt = oModelVM.Bursary2Amt
            oSyncModel.ActivityPlan = oModelVM.ActivityPlan
            oSyncModel.Remission = oModelVM.Remission
            oSyncModel.Subsidy = oModelVM.Subsidy
            oSyncModel.DiscountDsc = oModelVM.DiscountDsc
            oSyncModel.Discount = oModelVM.Discount
            SyncModelList.Add(oSyncModel)
          ElseIf oModelVM.ItemModelBase.IsDeleted Then
            sDeleteList.Add(oModelVM.StudyMemberItem)
          End If
        End If
      Next
      ' Each sync call is made only when its list has entries, and it is always made with the flag
      ' True. The adds and updates are sent before the deletes.
      If SyncModelList.Count > 0 Then
        oResult = Await oProxy.UpdateStudyMemberItemListToSyncAsync(True, SyncModelList)
        If oResult.Success = False Then Return oResult
      End If

      If sDeleteList.Count > 0 Then
        oResult = Await oProxy.DeleteStudyMemberItemListToSyncAsync(True, sDeleteList)
        If oResult.Success = False Then Return oResult
      End If

      'Perfom AfterUpdateUserCode
      For Each oModelVM As StudyMemberItemViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
        oResult = Await oModelVM.AfterUpdateUserCodeAsync()
        If oResult.Success = False Then Return oResult
      Next
      ' UpdateProgress goes up by one for each call that saved a non-empty batch, whatever the
      ' number of items. Example: saving 12 changed items adds 1.
      If Me.RootViewModel Is Nothing = False Then Me.RootViewModel.UpdateProgress += 1
    End If

    'Perform AfterUpdateProcessUserCode for each item in the list
    For Each oModelVM In Me.VmList
      oResult = Await oModelVM.AfterUpdateProcessUserCodeAsync()
      If oResult.Success = False Then
        oModelVM.Modified = False 'Need to clear the modified/Dirty flag for the end of the call.
        Return oResult
      End If
    Next

    'At this point perform an accept all changes to leave the list model;
    'such that it is in view or un-edited state if required.
    For Each oModelVM As StudyMemberItemViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(eStateAction)).ToList
      oModelVM.ItemModel.AcceptAllChanges()
      'Because the NonArchive item model has been removed from db i.e. set to deleted state
      'We need to remove the item from the list.
      If oModelVM.ItemModel.ObjectState = ObjectStateEnum.Deleted Then Me.VmList.Remove(oModelVM)
    Next

    Return oResult
  End Function

  ''' <summary>
  ''' In dependency mode nothing is fetched and only the flag is set, because the lookup getters
  ''' read from the parent. Otherwise the four lookups are fetched one after another. A failed fetch
  ''' stores an empty list rather than Nothing, so FilterLookup and bindings always get a list. The
  ''' function returns True even when every fetch fails.
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    ' To reload the lookups, LookupsLoaded must be set to False before calling again.
    If Me.LookupsLoaded = True Then Return True

    If Me.IsDependancyViewModel = False Then
      Dim oRepModListLK As ServerLKModelListReplyContext(Of Models.LKBursaryModel) _
                 = Await New BursaryProxy(Me.UseMaster, False).BursaryLookupAsync()
      Dim lk As New List(Of LKBursaryViewModel)
      If oRepModListLK.Success Then
        For Each model As Models.LKBursaryModel In oRepModListLK.ModelList
          lk.Add(New LKBursaryViewModel() With {.LKBursaryModel = model})
        Next
        Me.BursaryLK = lk
      Else
        Me.BursaryLK = New List(Of LKBursaryViewModel)
      End If
      ' The one bursary fetch raises display-name notifications for both Bursary1 and Bursary2.
      Me.RaisePropertyChanged("AvailableBursaryLK")
      Me.RaisePropertyChanged("Bursary1_DisplayName")
      Me.RaisePropertyChanged("Bursary2_DisplayName")
      Dim oRepModListLKRemission As ServerLKModelListReplyContext(Of Models.LKRemissionModel) _
                 = Await New RemissionProxy(Me.UseMaster, False).RemissionLookupAsync()
      Dim lkRemission As New List(Of LKRemissionViewModel)
      If oRepModListLKRemission.Success Then
        For Each model As Models.LKRemissionModel In oRepModListLKRemission.ModelList
          lkRemission.Add(New LKRemissionViewModel() With {.LKRemissionModel = model})
        Next
        Me.RemissionLK = lkRemission
      Else
        Me.RemissionLK = New List(Of LKRemissionViewModel)
      End If
      Me.RaisePropertyChanged("AvailableRemissionLK")
      Me.RaisePropertyChanged("Remission_DisplayName")
      Dim oRepModListLKStudyItem As ServerLKModelListReplyContext(Of Models.LKStudyItemModel) _
                 = Await New StudyItemProxy(Me.UseMaster, False).StudyItemLookupAsync()
      Dim lkStudyItem As New List(Of LKStudyItemViewModel)
      If oRepModListLKStudyItem.Success Then
        For Each model As Models.LKStudyItemModel In oRepModListLKStudyItem.ModelList
          lkStudyItem.Add(New LKStudyItemViewModel() With {.LKStudyItemModel = model})
        Next
        Me.StudyItemLK = lkStudyItem
      Else
        Me.StudyItemLK = New List(Of LKStudyItemViewModel)
      End If
      Me.RaisePropertyChanged("AvailableStudyItemLK")
      Me.RaisePropertyChanged("StudyItem_DisplayName")
      Dim oRepModListLKSubsidy As ServerLKModelListReplyContext(Of Models.LKSubsidyModel) _
                 = Await New SubsidyProxy(Me.UseMaster, False).SubsidyLookupAsync()
      Dim lkSubsidy As New List(Of LKSubsidyViewModel)
      If oRepModListLKSubsidy.Success Then
        For Each model As Models.LKSubsidyModel In oRepModListLKSubsidy.ModelList
          lkSubsidy.Add(New LKSubsidyViewModel() With {.LKSubsidyModel = model})
        Next
        Me.SubsidyLK = lkSubsidy
      Else
        Me.SubsidyLK = New List(Of LKSubsidyViewModel)
      End If
      Me.RaisePropertyChanged("AvailableSubsidyLK")
      Me.RaisePropertyChanged("Subsidy_DisplayName")
    End If

    ' The flag is set even after failed fetches, so later calls do not retry and the empty lists
    ' remain until LookupsLoaded is reset.
    Me.LookupsLoaded = True
    Return True
  End Function
#End Region

End Class
