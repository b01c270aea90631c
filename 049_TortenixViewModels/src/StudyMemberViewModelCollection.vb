' Holds study memberships as StudyMemberViewModel items in vmList and shows them filtered and
' ordered by last name. Items arrive from a server reply, from a supplied dependant list, or one
' at a time through Add. A dependant collection reads its lookup lists from its parent view model
' by property name; otherwise it keeps them in its own fields, and each has an Available variant
' without archived entries. Switching the activity mode to TransferToStudy or ProgressStudy loads
' candidate target studies in the background and turns dragging on. Update stages on the record
' card are counted per collection: this one, its transfer collection, and each member's item
' collection.
Imports Tortenix.Models
Imports Zendevio.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums
Imports Tortenix.DataProxy
Imports Zendevio.DataProxy
Imports Tortenix.Core.LookupEnums
Imports System.Collections.ObjectModel

Partial Public Class StudyMemberViewModelCollection
  Inherits PupilActivityViewModelCollection

#Region " Class varibles "
  ''' <summary>
  ''' Only read when IsDependancyViewModel is False; a dependant collection takes its lookups from
  ''' its parent, so values set into these fields are stored but never returned.
  ''' </summary>
  Private m_StudyLK As List(Of LKStudyViewModel)
  Private m_LeaveReasonLK As List(Of LKLeaveReasonViewModel)
  Private m_BursaryLK As List(Of LKBursaryViewModel)
  Private m_VATCodeLK As List(Of LKVATCodeViewModel)
  Private m_ContactTagLK As List(Of LKContactTagViewModel)
  ''' <summary>
  ''' Created on the first progression and then reused, so progressed memberships gather here;
  ''' IncrementAdditionalUpdateStages counts its dirty items too.
  ''' </summary>
  Private TransferStudyMemberViewModelCollection As StudyMemberViewModelCollection
  Private m_StudyItemViewModelCollection As StudyItemViewModelCollection
  Private m_LKStudyViewModelCollection As LKStudyViewModelCollection
  ''' <summary>
  ''' Holds the mode the target-study list was last loaded for, so LoadAvailableTransferStudies
  ''' reloads only when the mode changes; it stays None until the first successful start of a load.
  ''' </summary>
  Private Property LKStudyViewModelCollectionFor As IPupilActivityCollectionViewModel.PupilActivityViewModeEnum = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.None
#End Region

  Public Sub New()
  End Sub
  ''' <summary>
  ''' When no ParentViewModel is given, the record card also serves as the parent, so dependant
  ''' lookups are then read from the card itself.
  ''' </summary>
  Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel

    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If

    Me.IsDependancyViewModel = IsDependancyViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub
  ''' <summary>
  ''' The list is replaced only when the reply succeeded; after a failed reply the earlier items
  ''' stay in place.
  ''' </summary>
  Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of StudyMemberModel))
    If ServerReply.Success Then
      vmList.Clear()

      For Each StudyMemberModel As StudyMemberModel In ServerReply.ModelList
        Dim StudyMemberViewModel As New StudyMemberViewModel(Me, True)
        StudyMemberViewModel.ItemModelBase = StudyMemberModel
      Next

      RaisePropertyChanged("vmList")
      RaisePropertyChanged("vmFilteredList")
    End If

    ' This runs whether or not the reply succeeded, so a failed load still reselects among the
    ' items it kept.
    If vmList.Count > 0 Then
      SetSelected(-1, True)
    End If
  End Sub
  ''' <summary>
  ''' Unlike LoadList, it swaps in a new collection rather than clearing the old one, and it assigns
  ''' ItemModel rather than ItemModelBase; no success check is made because the models are already
  ''' in hand.
  ''' </summary>
  Public Sub LoadDependantList(ItemList As List(Of StudyMemberModel))
    vmList = New ObservableCollection(Of IPupilActivityViewModel)

    For Each StudyMemberModel As StudyMemberModel In ItemList
      Dim StudyMemberViewModel As New StudyMemberViewModel(Me, True)
      StudyMemberViewModel.ItemModel = StudyMemberModel
    Next

    If vmList.Count > 0 Then
      SetSelected(-1, True)
    End If

    RaisePropertyChanged("vmList")
    RaisePropertyChanged("vmFilteredList")
  End Sub
  ''' <summary>
  ''' The ID is taken from the model's StudyMember before the model is assigned, so
  ''' RefreshModifiedItem can find the item by that Guid.
  ''' </summary>
  Public Function Add(StudyMemberModel As StudyMemberModel) As StudyMemberViewModel
    Dim StudyMemberViewModel As New StudyMemberViewModel(Me, True)

    StudyMemberViewModel.ID = StudyMemberModel.StudyMember
    StudyMemberViewModel.ItemModelBase = StudyMemberModel

    Return StudyMemberViewModel
  End Function
  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    ' FirstOrDefault gives Nothing when no item in vmList has this ID, and nothing is raised.
    vmList.Where(Function(amg) amg.ID.Equals(ID)).FirstOrDefault?.RaisePropertyChanged("")
  End Sub
  Public Sub IncrementUpdateStages()
    ' Without a record card there is no counter to raise, so a dirty list adds nothing.
    If Not ParentRecordCardViewModel Is Nothing Then
      ' Adds exactly one stage when any item is dirty, however many items are.
      If vmList.Where(Function(amn) amn.ItemModelBase IsNot Nothing AndAlso amn.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
        ParentRecordCardViewModel.UpdateStages += 1
      End If
    End If
  End Sub
#Region " LK Properties "
  ''' <summary>
  ''' A dependant collection fetches the list from ParentViewModel by the name StudyLK. The setter
  ''' always writes the local field, which such a collection never reads; the other lookups below
  ''' follow the same pattern.
  ''' </summary>
  Public Property StudyLK As List(Of LKStudyViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKStudyViewModel))("StudyLK")
      Else
        Return m_StudyLK
      End If
    End Get
    Set(value As List(Of LKStudyViewModel))
      m_StudyLK = value
    End Set
  End Property
  ''' <summary>
  ''' A standalone collection filters StudyLK down to entries that are not archived and builds a new
  ''' list on every read; a dependant one asks its parent for that parent's own AvailableStudyLK.
  ''' </summary>
  Public ReadOnly Property AvailableStudyLK As List(Of LKStudyViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKStudyViewModel))("AvailableStudyLK")
      Else
        Return StudyLK.Where(Function(pal) Not pal.Archive).ToList
      End If
    End Get
  End Property
  Public Property LeaveReasonLK As List(Of LKLeaveReasonViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKLeaveReasonViewModel))("LeaveReasonLK")
      Else
        Return m_LeaveReasonLK
      End If
    End Get
    Set(value As List(Of LKLeaveReasonViewModel))
      m_LeaveReasonLK = value
    End Set
  End Property
  Public ReadOnly Property AvailableLeaveReasonLK As List(Of LKLeaveReasonViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKLeaveReasonViewModel))("AvailableLeaveReasonLK")
      Else
        Return LeaveReasonLK.Where(Function(pal) Not pal.Archive).ToList
      End If
    End Get
  End Property
  Public Property BursaryLK As List(Of LKBursaryViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKBursaryViewModel))("BursaryLK")
      Else
        Return m_BursaryLK
      End If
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
        Return BursaryLK.Where(Function(pal) Not pal.Archive).ToList
      End If
    End Get
  End Property
  Public Property VATCodeLK As List(Of LKVATCodeViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("VATCodeLK")
      Else
        Return m_VATCodeLK
      End If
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
        Return VATCodeLK.Where(Function(pal) Not pal.Archive).ToList
      End If
    End Get
  End Property
  ''' <summary>
  ''' Unlike the other lookups, a dependant collection reads this one from ParentRecordCardViewModel
  ''' rather than ParentViewModel; the two differ when a ParentViewModel was passed to the
  ''' constructor.
  ''' </summary>
  Public Property ContactTagLK As List(Of LKContactTagViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentRecordCardViewModel.GetValue(Of List(Of LKContactTagViewModel))("ContactTagLK")
      Else
        Return m_ContactTagLK
      End If
    End Get
    Set(value As List(Of LKContactTagViewModel))
      m_ContactTagLK = value
    End Set
  End Property
  ''' <summary>
  ''' This always filters locally, even in a dependant collection, and returns Nothing instead of a
  ''' list when ContactTagLK is Nothing.
  ''' </summary>
  Public ReadOnly Property AvailableContactTagLK As List(Of LKContactTagViewModel)
    Get
      If Not ContactTagLK Is Nothing Then
        Return ContactTagLK.Where(Function(pal) Not pal.Archive).ToList
      Else
        Return Nothing
      End If
    End Get
  End Property
#End Region
#Region " Design mode data "
  ''' <summary>
  ''' Built with the parameterless constructor, so it has no parents and holds the single
  ''' design-time item.
  ''' </summary>
  Public Shared ReadOnly Property StudyMemberViewModelCollection_DesignMode As StudyMemberViewModelCollection
    Get
      Dim NewStudyMemberViewModelCollection As New StudyMemberViewModelCollection

      NewStudyMemberViewModelCollection.vmList.Add(StudyMemberViewModel.StudyMemberViewModel_DesignMode)

      Return NewStudyMemberViewModelCollection
    End Get
  End Property
#End Region
#Region " List Property "
  ''' <summary>
  ''' Nothing when no item is current.
  ''' </summary>
  Public ReadOnly Property CurrentStudyMemberViewModel As StudyMemberViewModel
    Get
      Return CType(CurrentListViewModel, StudyMemberViewModel)
    End Get
  End Property
#End Region
  ''' <summary>
  ''' True only in Summary mode with an item selected; Summary mode with no current item gives
  ''' False.
  ''' </summary>
  Public ReadOnly Property SummaryVisible As Boolean
    Get
      If PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.Summary Then
        If CurrentListViewModel Is Nothing Then
          Return False
        Else
          Return True
        End If
      Else
        Return False
      End If
    End Get
  End Property
  ''' <summary>
  ''' Compares exact types, so a card whose type derives from StudyViewModel gives False here, while
  ''' the TryCast in Study would still accept it.
  ''' </summary>
  Public ReadOnly Property ParentViewIsStudy As Boolean
    Get
      If ParentRecordCardViewModel Is Nothing Then
        Return False
      Else
        Return ParentRecordCardViewModel.GetType Is GetType(StudyViewModel)
      End If
    End Get
  End Property
#Region "ItemList"

#Region " Collection properties "
  Public Property StudyItemViewModelCollection As StudyItemViewModelCollection
    Get
      Return m_StudyItemViewModelCollection
    End Get
    Set(value As StudyItemViewModelCollection)
      ' The named change is raised only when ChangePropertyValue reports that the stored value was
      ' replaced.
      If ChangePropertyValue(m_StudyItemViewModelCollection, value, "") Then
        RaisePropertyChanged("StudyItemViewModelCollection")
      End If
    End Set
  End Property
  Public Property LKStudyViewModelCollection As LKStudyViewModelCollection
    Get
      Return m_LKStudyViewModelCollection
    End Get
    Set(value As LKStudyViewModelCollection)
      If ChangePropertyValue(m_LKStudyViewModelCollection, value, "") Then
        RaisePropertyChanged("LKStudyViewModelCollection")
      End If
    End Set
  End Property
#End Region
#End Region

  ''' <summary>
  ''' Both transfer modes load candidate studies and allow dragging. Any other mode only turns
  ''' dragging off and leaves the loaded studies in place.
  ''' </summary>
  Public Overrides Sub PupilActivityViewModeChanged()
    RaisePropertyChanged("SummaryVisible")
    RaisePropertyChanged("StudyTransferVisible")

    If PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.TransferToStudy _
      Or PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.ProgressStudy Then
      LoadAvailableTransferStudies()
      AllowDrag = True
    Else
      AllowDrag = False
    End If
  End Sub
  ''' <summary>
  ''' Returns a deferred query, so it is evaluated again on each enumeration. Deleted and hidden
  ''' members are left out in both branches; with FilterOn, members whose Status is "C" are dropped
  ''' as well.
  ''' </summary>
  Public Overrides Function GetFilteredList() As IEnumerable(Of IPupilActivityViewModel)
    If FilterOn Then
      Return vmList.Where(Function(pal) CType(pal, StudyMemberViewModel).ObjectState <> ObjectStateEnum.Deleted _
                                            AndAlso CType(pal, StudyMemberViewModel).Status <> "C" _
                                            AndAlso CType(pal, StudyMemberViewModel).Hide = False).OrderBy(Function(x) x.LastName)
    Else
      Return vmList.Where(Function(pal) CType(pal, StudyMemberViewModel).ObjectState <> ObjectStateEnum.Deleted _
                                            AndAlso CType(pal, StudyMemberViewModel).Hide = False).OrderBy(Function(x) x.LastName)
    End If
  End Function
  ''' <summary>
  ''' Accepts every drop without looking at its detail.
  ''' </summary>
  Public Overrides Function DropCanExecute(DropDetail As DropDetail) As Boolean
    Return True
  End Function
  ''' <summary>
  ''' Each call here adds at most one stage to its own collection's record card. A dirty transfer
  ''' list plus two members with dirty item lists therefore gives at most three stages.
  ''' </summary>
  Public Overrides Sub IncrementAdditionalUpdateStages()
    If Not TransferStudyMemberViewModelCollection Is Nothing Then
      TransferStudyMemberViewModelCollection.IncrementUpdateStages()
    End If

    For Each StudyMemberViewModel As StudyMemberViewModel In vmList
      If Not StudyMemberViewModel.StudyMemberItemViewModelCollection Is Nothing Then
        StudyMemberViewModel.StudyMemberItemViewModelCollection.IncrementUpdateStages()
      End If
    Next
  End Sub
  ''' <summary>
  ''' Builds the successor membership and adds it to the transfer collection; the original
  ''' membership is left untouched.
  ''' </summary>
  Private Sub ProgressMemberToNewStudy(OrgStudyMemberViewModel As StudyMemberViewModel,
                                        LKStudyViewModel As LKStudyViewModel)

    Dim NewStudyMemberModel As StudyMemberModel

    ' The new membership points back to the old one through PreviousStudyMember. It starts as
    ' Evaluating (as an audition applicant's transfer does) with no application reference and takes its VAT code from the target study, with
    ' the rate set to 0.
    NewStudyMemberModel = New StudyMemberModel With
    {
      .Study = LKStudyViewModel.ID,
      .PupilID = OrgStudyMemberViewModel.PupilID,
      .Debtor = OrgStudyMemberViewModel.Debtor,
      .ApplicationRef = "",
      .Status = StudyMemberModel.StatusEnum.Evaluating,
      .PreviousStudyMember = OrgStudyMemberViewModel.StudyMember,
      .VATCode = LKStudyViewModel.VATCode,
      .VATRate = 0
   }

    ' Created lazily, so every later progression adds to the same transfer collection.
    If TransferStudyMemberViewModelCollection Is Nothing Then
      TransferStudyMemberViewModelCollection = New StudyMemberViewModelCollection
    End If
    Dim NewStudyMemberViewModel As StudyMemberViewModel = TransferStudyMemberViewModelCollection.Add(NewStudyMemberModel)
  End Sub
  ''' <summary>
  ''' The study whose members this list shows when it sits on a study's record card; Guid.Empty
  ''' on a pupil's card, where every membership qualifies.
  ''' </summary>
  Private ReadOnly Property Study As Guid
    Get
      Dim StudyCard As StudyViewModel = TryCast(ParentRecordCardViewModel, StudyViewModel)
      Return If(StudyCard Is Nothing, Guid.Empty, StudyCard.Study)
    End Get
  End Property

  ''' <summary>
  ''' Replaces the collection and reloads it only when none exists yet or it was loaded for another
  ''' mode. If it was loaded for TransferToStudy and the mode switches to ProgressStudy, it reloads;
  ''' switching back reloads again.
  ''' </summary>
  Public Sub LoadAvailableTransferStudies()
    If LKStudyViewModelCollection Is Nothing Or Not LKStudyViewModelCollectionFor = PupilActivityViewMode Then
      LKStudyViewModelCollection = New LKStudyViewModelCollection

      Dim OrgStudyMemberViewModel As StudyMemberViewModel = CurrentStudyMemberViewModel

      ' With no current member, it falls back to the first visible member, in LastName order,
      ' whose study differs from the card's study.
      If OrgStudyMemberViewModel Is Nothing Then
        OrgStudyMemberViewModel = vmFilteredList.Cast(Of StudyMemberViewModel).FirstOrDefault(Function(amr) amr.Study <> Study)
      End If

      If Not OrgStudyMemberViewModel Is Nothing Then
        If PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.TransferToStudy Then
          ' The Task.Run result is not awaited, so the list fills in the background after this
          ' method returns. TransferToStudy asks by study and pupil, while ProgressStudy asks by
          ' study and the membership itself.
          Dim AvailTask As Task(Of ServerReplyContext) = Task.Run(Function() LKStudyViewModelCollection.LoadAvailableTransferToStudies(OrgStudyMemberViewModel.Study, OrgStudyMemberViewModel.PupilID))
        Else
          Dim AvailTask As Task(Of ServerReplyContext) = Task.Run(Function() LKStudyViewModelCollection.LoadMemberAvailableTransferToStudies(OrgStudyMemberViewModel.Study, OrgStudyMemberViewModel.StudyMember))
        End If

        ' Set as soon as the load starts, so a second call in the same mode does not start another
        ' load while the first is still running.
        LKStudyViewModelCollectionFor = PupilActivityViewMode
      Else
        ' The mode tag is not updated here, so the next call in this mode tries again, even though
        ' the new empty collection has already replaced the old one.
        DisplayMessage("Transfer Study", "No suitable memberships have been selected")
      End If
    End If
  End Sub
#Region " GetItem "
  ''' <summary>
  ''' Fetches one membership and, when the reply carries a model, makes it the only item in the
  ''' list. The reply is returned in every case, so callers must check Success; a reply without a
  ''' model leaves the list unchanged.
  ''' </summary>
  Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
    Dim PupilProxy As New StudyMemberProxy
    Dim ServerReply As ServerModelReplyContext(Of StudyMemberModel)

    ServerReply = Await PupilProxy.GetStudyMemberAsync(ID, False)

    If ServerReply.Success Then
      If Not ServerReply.Model Is Nothing Then
        vmList.Clear()

        Dim NewDeptItemViewModel As New StudyMemberViewModel(Me, True)
        NewDeptItemViewModel.ItemModelBase = ServerReply.Model

        ' Only a standalone collection loads and awaits its own lookups before selecting; a
        ' dependant one reads them from its parent.
        If Not IsDependancyViewModel Then
          LookupsLoaded = Await LoadLookups()
        End If
        SetSelected(-1, True)

        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
      End If
    End If

    Return ServerReply
  End Function
#End Region

End Class
