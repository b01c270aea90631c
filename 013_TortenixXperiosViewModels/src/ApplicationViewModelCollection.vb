' Loads, holds and saves a list of ApplicationViewModel items, getting ApplicationModel records
' through ApplicationProxy and wrapping each record in a view model that points back to this
' collection. It also exposes lookup lists for ActivityRate, Bursary, ExamBoardCentre,
' ExamBoardGrade, Gender, InterestSource, TortenixForm, ResourceGroup, ServiceType, Subject and
' VATCode. A dependency collection reads these lists from ParentViewModel, while a standalone one
' fills its own fields in LoadLookupsAsync. The Get methods fetch models, build view models and
' fetch lookups only once, then refresh the collection. Saving goes through UpdateListAsync, which
' reports to ParentUpdateableViewModel through UpdateProgress, just as IncrementUpdateStages
' reports through UpdateStages.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Each lookup pair below follows one pattern. The raw list goes to the parent when
''' IsDependancyViewModel is True and to a private field otherwise. The Available list is either
''' read from the parent or built by FilterLookup from the raw list under a key name.
''' </summary>
Public Class ApplicationViewModelCollection
  Inherits ListBaseViewModelCollection(Of ApplicationViewModel)

  ''' <summary>
  ''' Defines the method that the ViewModel needs to use to check that the Parent ViewModels are ready when doing a staged update.
  ''' </summary>
  Public Sub IncrementUpdateStages()
    ' "Is Nothing = False" is evaluated left to right, so this reads as "ParentUpdateableViewModel
    ' is set"; with no parent the method does nothing.
    If (ParentUpdateableViewModel Is Nothing = False) Then
      ' Counts only items whose model exists and is added, modified or deleted. For example, three
      ' items with one modified gives a count of 1, so the stage counter rises by exactly one,
      ' never once per item.
      If (VmList.Where(Function(x) (x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)).Count <> 0) Then
        ParentUpdateableViewModel.UpdateStages += 1 ' Notifies the Staged Update Processor that this ViewModel's collection count won't be zero and its ready to start updating Child ViewModels
      End If
    End If
  End Sub

  ''' <summary>
  ''' Leaves every parent reference unset and skips InitialiseViewModel, so the lookup getters and
  ''' the parent notifications only work once those members are set some other way.
  ''' </summary>
  Public Sub New()

  End Sub

  ''' <summary>
  ''' IsDependancyViewModel defaults to True, so a caller that omits it gets a collection whose
  ''' lookups all come from the parent.
  ''' </summary>
  Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, ByVal Optional ParentViewModel As IUpdateableViewModel = Nothing, ByVal Optional IsDependancyViewModel As Boolean = True)
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' When no separate ParentViewModel is given, the updateable parent also serves as the source
    ' for dependency lookups.
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.IsDependancyViewModel = IsDependancyViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
    ' Runs last, after every parent reference and the dependency flag are set.
    InitialiseViewModel()
  End Sub


#Region "PickLists"

  Private m_ActivityRateLK As List(Of LKActivityRateViewModel)
  Public Property ActivityRateLK As List(Of LKActivityRateViewModel)
    Get
      ' In dependency mode the getter ignores m_ActivityRateLK, so a value set through the setter
      ' is not returned until IsDependancyViewModel is False.
      Return If(IsDependancyViewModel, ParentViewModel.GetValue(Of List(Of LKActivityRateViewModel))("ActivityRateLK"), m_ActivityRateLK)
    End Get
    Set(value As List(Of LKActivityRateViewModel))
      m_ActivityRateLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableActivityRateLK As List(Of LKActivityRateViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKActivityRateViewModel))("AvailableActivityRateLK")
      Else
        ' Filters the collection's own ActivityRateLK under the key "ActivityRate"; the later
        ' pairs pass their own key and raw list in the same way.
        Return FilterLookup(Of LKActivityRateViewModel)("ActivityRate", ActivityRateLK)
      End If
    End Get
  End Property

  Private m_BursaryLK As List(Of LKBursaryViewModel)
  Public Property BursaryLK As List(Of LKBursaryViewModel)
    Get
      Return If(IsDependancyViewModel, ParentViewModel.GetValue(Of List(Of LKBursaryViewModel))("BursaryLK"), m_BursaryLK)
    End Get
    Set(value As List(Of LKBursaryViewModel))
      m_BursaryLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKBursaryViewModel))("AvailableBursaryLK")
      Else
        Return FilterLookup(Of LKBursaryViewModel)("Bursary", BursaryLK)
      End If
    End Get
  End Property

  Private m_ExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
  Public Property ExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
    Get
      Return If(IsDependancyViewModel, ParentViewModel.GetValue(Of List(Of LKExamBoardCentreViewModel))("ExamBoardCentreLK"), m_ExamBoardCentreLK)
    End Get
    Set(value As List(Of LKExamBoardCentreViewModel))
      m_ExamBoardCentreLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKExamBoardCentreViewModel))("AvailableExamBoardCentreLK")
      Else
        Return FilterLookup(Of LKExamBoardCentreViewModel)("ExamBoardCentre", ExamBoardCentreLK)
      End If
    End Get
  End Property

  Private m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
  Public Property ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
    Get
      Return If(IsDependancyViewModel, ParentViewModel.GetValue(Of List(Of LKExamBoardGradeViewModel))("ExamBoardGradeLK"), m_ExamBoardGradeLK)
    End Get
    Set(value As List(Of LKExamBoardGradeViewModel))
      m_ExamBoardGradeLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKExamBoardGradeViewModel))("AvailableExamBoardGradeLK")
      Else
        Return FilterLookup(Of LKExamBoardGradeViewModel)("ExamBoardGrade", ExamBoardGradeLK)
      End If
    End Get
  End Property

  Private m_GenderLK As List(Of LKGenderViewModel)
  Public Property GenderLK As List(Of LKGenderViewModel)
    Get
      Return If(IsDependancyViewModel, ParentViewModel.GetValue(Of List(Of LKGenderViewModel))("GenderLK"), m_GenderLK)
    End Get
    Set(value As List(Of LKGenderViewModel))
      m_GenderLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableGenderLK As List(Of LKGenderViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKGenderViewModel))("AvailableGenderLK")
      Else
        Return FilterLookup(Of LKGenderViewModel)("Gender", GenderLK)
      End If
    End Get
  End Property

  Private m_InterestSourceLK As List(Of LKInterestSourceViewModel)
  Public Property InterestSourceLK As List(Of LKInterestSourceViewModel)
    Get
      Return If(IsDependancyViewModel, ParentViewModel.GetValue(Of List(Of LKInterestSourceViewModel))("InterestSourceLK"), m_InterestSourceLK)
    End Get
    Set(value As List(Of LKInterestSourceViewModel))
      m_InterestSourceLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableInterestSourceLK As List(Of LKInterestSourceViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKInterestSourceViewModel))("AvailableInterestSourceLK")
      Else
        Return FilterLookup(Of LKInterestSourceViewModel)("InterestSource", InterestSourceLK)
      End If
    End Get
  End Property

  Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)
  Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
    Get
      Return If(IsDependancyViewModel, ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))("TortenixFormLK"), m_TortenixFormLK)
    End Get
    Set(value As List(Of LKTortenixFormViewModel))
      m_TortenixFormLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))("AvailableTortenixFormLK")
      Else
        Return FilterLookup(Of LKTortenixFormViewModel)("TortenixForm", TortenixFormLK)
      End If
    End Get
  End Property

  Private m_ResourceGroupLK As List(Of LKResourceGroupViewModel)
  Public Property ResourceGroupLK As List(Of LKResourceGroupViewModel)
    Get
      Return If(IsDependancyViewModel, ParentViewModel.GetValue(Of List(Of LKResourceGroupViewModel))("ResourceGroupLK"), m_ResourceGroupLK)
    End Get
    Set(value As List(Of LKResourceGroupViewModel))
      m_ResourceGroupLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableResourceGroupLK As List(Of LKResourceGroupViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKResourceGroupViewModel))("AvailableResourceGroupLK")
      Else
        Return FilterLookup(Of LKResourceGroupViewModel)("ResourceGroup", ResourceGroupLK)
      End If
    End Get
  End Property

  Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)
  Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Get
      Return If(IsDependancyViewModel, ParentViewModel.GetValue(Of List(Of LKServiceTypeViewModel))("ServiceTypeLK"), m_ServiceTypeLK)
    End Get
    Set(value As List(Of LKServiceTypeViewModel))
      m_ServiceTypeLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKServiceTypeViewModel))("AvailableServiceTypeLK")
      Else
        Return FilterLookup(Of LKServiceTypeViewModel)("ServiceType", ServiceTypeLK)
      End If
    End Get
  End Property

  Private m_SubjectLK As List(Of LKSubjectViewModel)
  Public Property SubjectLK As List(Of LKSubjectViewModel)
    Get
      Return If(IsDependancyViewModel, ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("SubjectLK"), m_SubjectLK)
    End Get
    Set(value As List(Of LKSubjectViewModel))
      m_SubjectLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("AvailableSubjectLK")
      Else
        Return FilterLookup(Of LKSubjectViewModel)("Subject", SubjectLK)
      End If
    End Get
  End Property

  Private m_VATCodeLK As List(Of LKVATCodeViewModel)
  Public Property VATCodeLK As List(Of LKVATCodeViewModel)
    Get
      Return If(IsDependancyViewModel, ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("VATCodeLK"), m_VATCodeLK)
    End Get
    Set(value As List(Of LKVATCodeViewModel))
      m_VATCodeLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("AvailableVATCodeLK")
      Else
        Return FilterLookup(Of LKVATCodeViewModel)("VATCode", VATCodeLK)
      End If
    End Get
  End Property
#End Region

#Region "Public Methods"
  ''' <summary>
  ''' Replaces the collection's contents with at most one application fetched by ID;
  ''' ApplicationDependantsFlag is a bit mask that picks which related data the server includes.
  ''' </summary>
  Public Async Function GetItemAsync(ID As Guid, ApplicationDependantsFlag As Xperios.Models.ApplicationDependantEnum) As Task(Of ServerReplyContext)
    Dim Reply As ServerModelReplyContext(Of ApplicationModel) = Await New ApplicationProxy(UseMaster).GetApplicationModelAsync(ID, ApplicationDependantsFlag)
    ' On a failed reply or an empty model, the current list is left untouched and the reply is
    ' still returned to the caller.
    If Reply.Success AndAlso Reply.Model IsNot Nothing Then
      ' The list is cleared before the new view model is built, so the result holds only the
      ' fetched application.
      VmList.Clear()
      Dim NewVM As ApplicationViewModel = New ApplicationViewModel(Me, True, Reply.Model)
      Await NewVM.InitialiseDataloadAsync
      ' This is a bitwise test: any set bit shared with ApplicationLineModel makes it true. A flag
      ' that carries the ApplicationLineModel bit plus other bits still loads the application
      ' lines.
      If (ApplicationDependantsFlag And Models.ApplicationDependantEnum.ApplicationLineModel) Then
        Await NewVM.ApplicationLineViewModelCollection.LoadDependantListAsync(Reply.Model.ApplicationLineModels)
      End If
      ' Lookups are fetched at most once per standalone collection; dependency collections skip
      ' this and use the parent's lists.
      If IsDependancyViewModel = False AndAlso LookupsLoaded = False Then
        LookupsLoaded = Await LoadLookupsAsync()
      End If
      RefreshCollectionList()
      ' Both list properties are raised after RefreshCollectionList so that bound views read the
      ' refreshed state.
      Me.RaisePropertyChanged(NameOf(VmList))
      Me.RaisePropertyChanged(NameOf(VmFilteredList))
    End If
    Return Reply
  End Function

  ''' <summary>
  ''' Fetches one page of applications, with IncludeArchive deciding whether archived records are
  ''' part of the page.
  ''' </summary>
  Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
    Using Proxy As New ApplicationProxy(UseMaster)
      Dim Reply As ServerModelListReplyContext(Of ApplicationModel) = Await Proxy.GetApplicationModelListAsync(Xperios.ViewModels.XperiosViewModel.IncludeArchive, Offset, Take)
      ' Only the first page clears the list. Offset 0 gives ClearList True and replaces the
      ' contents, while Offset 20 appends the next page to what is already loaded.
      Await LoadListAsync(Reply, (Offset = 0))
      Return Reply.ToServerReplyContext
    End Using
  End Function

  ''' <summary>
  ''' Replaces the list with the applications linked to one invoice transaction. The mask defaults
  ''' to 0, and is passed to the server to choose which related data it includes.
  ''' </summary>
  Public Async Function GetItemsByInvoiceTransIDAsync(InvoiceTransID As Guid, Optional IncludeApplicationDependantsMask As Int32 = 0) As Task(Of ServerModelListReplyContext(Of ApplicationModel))
    Dim Reply As ServerModelListReplyContext(Of ApplicationModel) = Await New ApplicationProxy(UseMaster).GetApplicationModelListByInvoiceTransIDAsync(InvoiceTransID, IncludeApplicationDependantsMask)
    ' Always clears first, unlike paged loading, because the result is a complete set for the
    ' given ID.
    Await LoadListAsync(Reply, True)
    If IsDependancyViewModel = False AndAlso LookupsLoaded = False Then
      LookupsLoaded = Await LoadLookupsAsync()
    End If
    Return Reply
  End Function

  ''' <summary>
  ''' Replaces the list with the applications for one interest source; loading and lookup handling
  ''' match the invoice variant.
  ''' </summary>
  Public Async Function GetItemsByInterestSourceAsync(InterestSource As Guid, Optional IncludeApplicationDependantsMask As Int32 = 0) As Task(Of ServerModelListReplyContext(Of ApplicationModel))
    Dim Reply As ServerModelListReplyContext(Of ApplicationModel) = Await New ApplicationProxy(UseMaster).GetApplicationModelListByInterestSourceAsync(InterestSource, IncludeApplicationDependantsMask)
    Await LoadListAsync(Reply, True)
    If IsDependancyViewModel = False AndAlso LookupsLoaded = False Then
      LookupsLoaded = Await LoadLookupsAsync()
    End If
    Return Reply
  End Function

#End Region

#Region "Private Methods"
  ''' <summary>
  ''' Shared by the list fetchers: wraps each returned model in a new view model and runs its
  ''' data-load initialisation one item at a time, in server order.
  ''' </summary>
  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ApplicationModel), Optional ClearList As Boolean = True) As Task
    ' A failed reply changes nothing and raises no change notices, but the collection refresh
    ' below still runs.
    If ServerReply.Success Then
      ' With ClearList False, new view models are added next to the existing ones, which is how
      ' later pages accumulate.
      If ClearList Then
        VmList.Clear()
      End If
      For Each itm As ApplicationModel In ServerReply.ModelList
        Dim NewVM As ApplicationViewModel = New ApplicationViewModel(Me, True, itm)
        Await NewVM.InitialiseDataloadAsync
      Next itm
      Me.RaisePropertyChanged(NameOf(VmList))
      Me.RaisePropertyChanged(NameOf(VmFilteredList))
    End If
    RefreshCollectionList()
  End Function
#End Region

#Region "LoadLookupsAsync"
  ''' <summary>
  ''' Fetches each lookup one after another, each awaited in turn, and publishes it with a change
  ''' notice on its Available property so that bindings pick up the filtered list.
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    ' A second call after a successful first call does no work and fetches nothing.
    If LookupsLoaded = False Then
      ' Dependency collections fetch nothing, because their lookup getters read from the parent
      ' and would ignore these fields anyway.
      If IsDependancyViewModel = False Then
        Dim ReplyActivityRate As ServerLKModelListReplyContext(Of LKActivityRateModel) = Await New ActivityRateProxy(UseMaster).ActivityRateLookupAsync
        ' A new list is built for each lookup, so the assignment replaces any earlier list object
        ' instead of changing it in place.
        Dim VMList As List(Of LKActivityRateViewModel) = New List(Of LKActivityRateViewModel)
        If ReplyActivityRate.Success Then
          For Each itm As LKActivityRateModel In ReplyActivityRate.ModelList
            VMList.Add(New LKActivityRateViewModel With {.LKActivityRateModel = itm})
          Next
          ActivityRateLK = VMList
        Else
          ' A failed fetch stores an empty list, not Nothing, so FilterLookup and bindings get a
          ' usable list. The lookup is not retried, because LookupsLoaded still becomes True.
          ActivityRateLK = New List(Of LKActivityRateViewModel) From {}
        End If
        Me.RaisePropertyChanged(NameOf(AvailableActivityRateLK))
        Dim ReplyBursary As ServerLKModelListReplyContext(Of LKBursaryModel) = Await New BursaryProxy(UseMaster).BursaryLookupAsync
        Dim VMList1 As List(Of LKBursaryViewModel) = New List(Of LKBursaryViewModel)
        If ReplyBursary.Success Then
          For Each itm As LKBursaryModel In ReplyBursary.ModelList
            VMList1.Add(New LKBursaryViewModel With {.LKBursaryModel = itm})
          Next
          BursaryLK = VMList1
        Else
          BursaryLK = New List(Of LKBursaryViewModel) From {}
        End If
        Me.RaisePropertyChanged(NameOf(AvailableBursaryLK))
        Dim ReplyExamBoardCentre As ServerLKModelListReplyContext(Of LKExamBoardCentreModel) = Await New ExamBoardCentreProxy(UseMaster).ExamBoardCentreLookupAsync
        Dim VMList2 As List(Of LKExamBoardCentreViewModel) = New List(Of LKExamBoardCentreViewModel)
        If ReplyExamBoardCentre.Success Then
          For Each itm As LKExamBoardCentreModel In ReplyExamBoardCentre.ModelList
            VMList2.Add(New LKExamBoardCentreViewModel With {.LKExamBoardCentreModel = itm})
          Next
          ExamBoardCentreLK = VMList2
        Else
          ExamBoardCentreLK = New List(Of LKExamBoardCentreViewModel) From {}
        End If
        Me.RaisePropertyChanged(NameOf(AvailableExamBoardCentreLK))
        Dim ReplyExamBoardGrade As ServerLKModelListReplyContext(Of LKExamBoardGradeModel) = Await New ExamBoardGradeProxy(UseMaster).ExamBoardGradeLookupAsync
        Dim VMList3 As List(Of LKExamBoardGradeViewModel) = New List(Of LKExamBoardGradeViewModel)
        If ReplyExamBoardGrade.Success Then
          For Each itm As LKExamBoardGradeModel In ReplyExamBoardGrade.ModelList
            VMList3.Add(New LKExamBoardGradeViewModel With {.LKExamBoardGradeModel = itm})
          Next
          ExamBoardGradeLK = VMList3
        Else
          ExamBoardGradeLK = New List(Of LKExamBoardGradeViewModel) From {}
        End If
        Me.RaisePropertyChanged(NameOf(AvailableExamBoardGradeLK))
        Dim ReplyGender As ServerLKModelListReplyContext(Of LKGenderModel) = Await New GenderProxy(UseMaster).GenderLookupAsync
        Dim VMList4 As List(Of LKGenderViewModel) = New List(Of LKGenderViewModel)
        If ReplyGender.Success Then
          For Each itm As LKGenderModel In ReplyGender.ModelList
            VMList4.Add(New LKGenderViewModel With {.LKGenderModel = itm})
          Next
          GenderLK = VMList4
        Else
          GenderLK = New List(Of LKGenderViewModel) From {}
        End If
        Me.RaisePropertyChanged(NameOf(AvailableGenderLK))
        Dim ReplyInterestSource As ServerLKModelListReplyContext(Of LKInterestSourceModel) = Await New InterestSourceProxy(UseMaster).InterestSourceLookupAsync
        Dim VMList5 As List(Of LKInterestSourceViewModel) = New List(Of LKInterestSourceViewModel)
        If ReplyInterestSource.Success Then
          For Each itm As LKInterestSourceModel In ReplyInterestSource.ModelList
            VMList5.Add(New LKInterestSourceViewModel With {.LKInterestSourceModel = itm})
          Next
          InterestSourceLK = VMList5
        Else
          InterestSourceLK = New List(Of LKInterestSourceViewModel) From {}
        End If
        Me.RaisePropertyChanged(NameOf(AvailableInterestSourceLK))
        ' The name is given as a string rather than NameOf, so it must match the bound property
        ' name exactly for the display text to refresh.
        Me.RaisePropertyChanged("InterestSource_DisplayName")
        Dim ReplyTortenixForm As ServerLKModelListReplyContext(Of LKTortenixFormModel) = Await New TortenixFormProxy(UseMaster).TortenixFormLookupAsync
        Dim VMList6 As List(Of LKTortenixFormViewModel) = New List(Of LKTortenixFormViewModel)
        If ReplyTortenixForm.Success Then
          For Each itm As LKTortenixFormModel In ReplyTortenixForm.ModelList
            VMList6.Add(New LKTortenixFormViewModel With {.LKTortenixFormModel = itm})
          Next
          TortenixFormLK = VMList6
        Else
          TortenixFormLK = New List(Of LKTortenixFormViewModel) From {}
        End If
        Me.RaisePropertyChanged(NameOf(AvailableTortenixFormLK))
        Dim ReplyResourceGroup As ServerLKModelListReplyContext(Of LKResourceGroupModel) = Await New ResourceGroupProxy(UseMaster).ResourceGroupLookupAsync
        Dim VMList7 As List(Of LKResourceGroupViewModel) = New List(Of LKResourceGroupViewModel)
        If ReplyResourceGroup.Success Then
          For Each itm As LKResourceGroupModel In ReplyResourceGroup.ModelList
            VMList7.Add(New LKResourceGroupViewModel With {.LKResourceGroupModel = itm})
          Next
          ResourceGroupLK = VMList7
        Else
          ResourceGroupLK = New List(Of LKResourceGroupViewModel) From {}
        End If
        Me.RaisePropertyChanged(NameOf(AvailableResourceGroupLK))
        Dim ReplyServiceType As ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await New ServiceTypeProxy(UseMaster).ServiceTypeLookupAsync
        Dim VMList8 As List(Of LKServiceTypeViewModel) = New List(Of LKServiceTypeViewModel)
        If ReplyServiceType.Success Then
          For Each itm As LKServiceTypeModel In ReplyServiceType.ModelList
            VMList8.Add(New LKServiceTypeViewModel With {.LKServiceTypeModel = itm})
          Next
          ServiceTypeLK = VMList8
        Else
          ServiceTypeLK = New List(Of LKServiceTypeViewModel) From {}
        End If
        Me.RaisePropertyChanged(NameOf(AvailableServiceTypeLK))
        Dim ReplySubject As ServerLKModelListReplyContext(Of LKSubjectModel) = Await New SubjectProxy(UseMaster).SubjectLookupAsync
        Dim VMList9 As List(Of LKSubjectViewModel) = New List(Of LKSubjectViewModel)
        If ReplySubject.Success Then
          For Each itm As LKSubjectModel In ReplySubject.ModelList
            VMList9.Add(New LKSubjectViewModel With {.LKSubjectModel = itm})
          Next
          SubjectLK = VMList9
        Else
          SubjectLK = New List(Of LKSubjectViewModel) From {}
        End If
        Me.RaisePropertyChanged(NameOf(AvailableSubjectLK))
        Dim ReplyVATCode As ServerLKModelListReplyContext(Of LKVATCodeModel) = Await New VATCodeProxy(UseMaster).VATCodeLookupAsync
        Dim VMList10 As List(Of LKVATCodeViewModel) = New List(Of LKVATCodeViewModel)
        If ReplyVATCode.Success Then
          For Each itm As LKVATCodeModel In ReplyVATCode.ModelList
            VMList10.Add(New LKVATCodeViewModel With {.LKVATCodeModel = itm})
          Next
          VATCodeLK = VMList10
        Else
          VATCodeLK = New List(Of LKVATCodeViewModel) From {}
        End If
        Me.RaisePropertyChanged(NameOf(AvailableVATCodeLK))
      End If
      ' Set for dependency collections too, marking them done even though they fetched nothing.
      LookupsLoaded = True
    End If
    ' Returns True on every path, including failed fetches, so callers that store the result in
    ' LookupsLoaded treat lookups as loaded regardless of server errors.
    Return True
  End Function
#End Region

#Region "LoadDependantList"
  ''' <summary>
  ''' Merges server models into the collection by ApplicationID: a matching view model takes the new
  ''' model, and an unmatched model gets a new view model. Passing Nothing for ItemList throws on
  ''' the For Each.
  ''' </summary>
  Public Async Function LoadDependantListAsync(ItemList As List(Of ApplicationModel)) As Task
    For Each itm As ApplicationModel In ItemList
      Dim NewItmVM As ApplicationViewModel = Nothing
      ' The match uses ApplicationID only, so existing items keep their view model identity and
      ' only their ItemModel is swapped.
      NewItmVM = Me.VmList.Where(Function(x) x.ApplicationID = itm.ApplicationID).FirstOrDefault
      If NewItmVM Is Nothing Then
        NewItmVM = New ApplicationViewModel(Me, True, itm)
      Else
        ' Replacing ItemModel on the existing view model avoids a second entry for the same
        ' application.
        NewItmVM.ItemModel = itm
      End If
      ' Both steps are awaited for each item before the next one starts, so an item's linked
      ' tables load after its own data load.
      Await NewItmVM.InitialiseDataloadAsync
      Await NewItmVM.GetLinkedTablesAsync
    Next
    ' Runs once after the whole merge; with an empty ItemList this refresh is the only effect.
    RefreshCollectionList()
  End Function
#End Region

#Region "Save to Server List"
  ''' <summary>
  ''' Steps run in this order: send the changed models in one call, run the after-update code for
  ''' changed items, run the process code for all items, then accept changes. A failure of the send
  ''' or of either follow-up step returns at once, and no item reaches AcceptAllChanges.
  ''' </summary>
  Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
    ' If the collection is empty, this default reply is what the method returns.
    Dim Reply As ServerReplyContext = New ServerReplyContext
    Dim Proxy As ApplicationProxy = New ApplicationProxy(UseMaster)
    ' Collects only the models that report IsUpdateRequired for the given action, so a narrower
    ' ObjectStateAction sends fewer records in one batch.
    Dim UpdateList As List(Of ApplicationModel) = VmList.Where(Function(ApplicationViewModel) ApplicationViewModel.ItemModelBase IsNot Nothing AndAlso ApplicationViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(ApplicationViewModel) ApplicationViewModel.ItemModel).ToList
    ' When nothing needs sending, the server call, the after-update step and the progress
    ' increment are skipped, but the process step below still runs for every item.
    If UpdateList.Count > 0 Then
      Reply = Await Proxy.UpdateApplicationModelListAsync(UpdateList)
      If Reply.Success = False Then Return Reply

      ' Uses WasAddedOrModifiedOrDeleted, so only items that were part of the send get their
      ' after-update code.
      For Each VM As ApplicationViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
        Reply = Await VM.AfterUpdateUserCodeAsync
        If Reply.Success = False Then
          Return Reply
        End If
      Next VM
      ' Progress rises by one per successful batch, not per item; a collection with no changes
      ' adds nothing to the parent's progress.
      If Me.ParentUpdateableViewModel Is Nothing = False Then ' Increment the ParentModule's progress, because all Child ViewModels have been updated
        Me.ParentUpdateableViewModel.UpdateProgress += 1
      End If
    End If

    ' Runs for every item, changed or not, and stops at the first failure, so items after the
    ' failing one are not processed.
    For Each VM As ApplicationViewModel In VmList
      Reply = Await VM.AfterUpdateProcessUserCodeAsync()
      If Reply.Success = False Then
        ' Only the failing item's Modified flag is cleared; the other items keep their state and
        ' none has accepted changes.
        VM.Modified = False
        Return Reply
      End If
    Next VM

    ' ToList takes a snapshot, so items can be removed from VmList inside the loop without
    ' changing the sequence being walked. The filter repeats the IsUpdateRequired test from the
    ' send step.
    For Each itm As ApplicationViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
      itm.ItemModel.AcceptAllChanges() ' Calling Accept Changes will again create a List of VMs that have been Added or Modified or Deleted
      ' An item still reporting Deleted after accepting changes is dropped from the collection, so
      ' deleted applications vanish from the view after a successful save.
      If itm.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
        VmList.Remove(itm)
      End If
    Next
    ' Holds the reply of the last process step that ran, or the send reply if the collection has
    ' no items.
    Return Reply

  End Function

#End Region

End Class
