' Presents the exam-session applicants of a parent record as a bindable list of view models, built
' on the pupil-activity collection base. Items come in either from a server reply (LoadList) or
' from a model list handed over by a parent (LoadDependantList). Each item is wrapped in an
' ExamSessionApplicantViewModel that is given this collection as its owner. The constructor's
' IsDependancyViewModel flag decides where every lookup list except the contact tags is read. In
' dependency mode the getter asks the parent view model for the property of the same name;
' otherwise it uses the list stored here. GetFilteredList then decides which loaded items the
' screen shows.
Imports Tortenix.Models
Imports System.Collections.ObjectModel
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class ExamSessionApplicantViewModelCollection
  Inherits PupilActivityViewModelCollection

#Region " Constructors "

  ''' <summary>
  ''' Leaves both parent references unset; the design-mode instance below is built this way, so
  ''' members that dereference a parent would fail on such an instance.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' ParentViewModel falls back to the record card when omitted, so lookups resolve against the
  ''' record card unless another parent is given. IsDependancyViewModel defaults to True, so by
  ''' default lookups are fetched from that parent rather than from the fields of this class.
  ''' </summary>
  Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, _
                 ByVal ParentContainerViewModel As IContainerViewModel, _
                 Optional ByVal ParentViewModel As ICommonViewModel = Nothing, _
                 Optional ByVal IsDependancyViewModel As Boolean = True)

    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = Me.ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    MyBase.IsDependancyViewModel = IsDependancyViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel

  End Sub

#End Region

#Region "Methods"
  ''' <summary>
  ''' Rebuilds the list from a server reply. On a failed reply the existing items are kept, yet the
  ''' selection step still runs if items remain. Change notifications for vmList and vmFilteredList
  ''' are raised only after a successful rebuild.
  ''' </summary>
  Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of ExamSessionApplicantModel))
    If ServerReply.Success Then

      ' Cleared in place, so the same collection instance stays bound.
      vmList.Clear()

      For Each item In ServerReply.ModelList

        ' The loop creates one view model per model and assigns ItemModelBase; it makes no
        ' explicit Add to vmList.
        Dim vm As New ExamSessionApplicantViewModel(Me, True)
        vm.ItemModelBase = item

      Next

      RaisePropertyChanged("vmList")
      RaisePropertyChanged("vmFilteredList")
    End If

    ' Runs only when at least one item exists, so an empty list makes no selection call.
    If vmList.Count > 0 Then SetSelected(-1, True)

  End Sub

  ''' <summary>
  ''' Loads applicants that arrive with a parent's data instead of from the server. Unlike LoadList,
  ''' it assigns ItemModel rather than ItemModelBase and swaps in a new ObservableCollection.
  ''' Anything holding the old instance keeps the old items until the notifications below make
  ''' bindings re-read. A Nothing ItemList makes the For Each throw.
  ''' </summary>
  Public Sub LoadDependantList(ByVal ItemList As List(Of ExamSessionApplicantModel))

    vmList = New ObservableCollection(Of IPupilActivityViewModel)

    For Each item In ItemList

      Dim vm As New ExamSessionApplicantViewModel(Me, True) With {.ItemModel = item}

    Next

    ' Here the selection is set before the change notifications, the reverse of the order in
    ' LoadList.
    If vmList.Count > 0 Then SetSelected(-1, True)

    RaisePropertyChanged("vmList")
    RaisePropertyChanged("vmFilteredList")

  End Sub

  ''' <summary>
  ''' The ID is copied from the model's ExamSessionApplicant value before the model is attached.
  ''' This method makes no Add call on vmList itself.
  ''' </summary>
  Public Function Add(ByVal ExamSessionApplicantModel As ExamSessionApplicantModel) As ExamSessionApplicantViewModel

    Dim vm As New ExamSessionApplicantViewModel(Me, True)
    vm.ID = ExamSessionApplicantModel.ExamSessionApplicant
    vm.ItemModelBase = ExamSessionApplicantModel
    Return vm

  End Function

  ''' <summary>
  ''' Raising PropertyChanged with an empty name is the WPF signal that all properties changed, so
  ''' every binding on the matched item re-reads. With duplicate IDs only the first match is
  ''' refreshed.
  ''' </summary>
  Public Overrides Sub RefreshModifiedItem(ByVal ID As System.Guid)
    ' An ID that no item in vmList has refreshes nothing.
    vmList.Where(Function(x) x.ID = ID) _
          .FirstOrDefault?.RaisePropertyChanged("")
  End Sub

  ''' <summary>
  ''' Items whose ItemModelBase is Nothing are skipped by the check, and nothing happens when there
  ''' is no record card parent.
  ''' </summary>
  Public Sub IncrementUpdateStages()
    ' The counter rises by exactly one per call, however many items need an update. For example,
    ' three changed items still add 1.
    If ParentRecordCardViewModel IsNot Nothing _
      AndAlso (vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0) Then
      ParentRecordCardViewModel.UpdateStages = ParentRecordCardViewModel.UpdateStages + 1
    End If
  End Sub

#End Region

#Region "Lookups"

  ''' <summary>
  ''' Each lookup pair below follows one pattern. The setter always stores into the private field,
  ''' but in dependency mode the getter ignores that field and returns the parent's property named
  ''' by the string. A value set here is therefore only seen outside dependency mode, and the string
  ''' must match the parent's property name exactly.
  ''' </summary>
  Private m_ExamSessionLK As List(Of LKExamSessionViewModel)
  Public Property ExamSessionLK() As List(Of LKExamSessionViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKExamSessionViewModel))("ExamSessionLK")
      Else
        Return m_ExamSessionLK
      End If
    End Get
    Set(ByVal value As List(Of LKExamSessionViewModel))
      m_ExamSessionLK = value
    End Set
  End Property

  ''' <summary>
  ''' For example, an ExamSessionLK of five entries with two archived yields a list of three; each
  ''' read builds a fresh list.
  ''' </summary>
  Public ReadOnly Property AvailableExamSessionLK() As List(Of LKExamSessionViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKExamSessionViewModel))("AvailableExamSessionLK")
      Else
        ' Outside dependency mode this only keeps entries that are not archived. Where throws
        ' if ExamSessionLK was never set. The other Available lookups behave the same way, except
        ' AvailableContactTagLK.
        Return ExamSessionLK.Where(Function(x) Not x.Archive).ToList
      End If
    End Get
  End Property


  Private m_DiscountCodeLK As List(Of LKDiscountCodeViewModel)
  Public Property DiscountCodeLK() As List(Of LKDiscountCodeViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKDiscountCodeViewModel))("DiscountCodeLK")
      Else
        Return m_DiscountCodeLK
      End If
    End Get
    Set(ByVal value As List(Of LKDiscountCodeViewModel))
      m_DiscountCodeLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableDiscountCodeLK() As List(Of LKDiscountCodeViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKDiscountCodeViewModel))("AvailableDiscountCodeLK")
      Else
        Return DiscountCodeLK.Where(Function(x) Not x.Archive).ToList
      End If
    End Get
  End Property


  Private m_BursaryLK As List(Of LKBursaryViewModel)
  Public Property BursaryLK() As List(Of LKBursaryViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKBursaryViewModel))("BursaryLK")
      Else
        Return m_BursaryLK
      End If
    End Get
    Set(ByVal value As List(Of LKBursaryViewModel))
      m_BursaryLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableBursaryLK() As List(Of LKBursaryViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKBursaryViewModel))("AvailableBursaryLK")
      Else
        Return BursaryLK.Where(Function(x) Not x.Archive).ToList
      End If
    End Get
  End Property


  Private m_VATCodeLK As List(Of LKVATCodeViewModel)
  Public Property VATCodeLK() As List(Of LKVATCodeViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("VATCodeLK")
      Else
        Return m_VATCodeLK
      End If
    End Get
    Set(ByVal value As List(Of LKVATCodeViewModel))
      m_VATCodeLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableVATCodeLK() As List(Of LKVATCodeViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("AvailableVATCodeLK")
      Else
        Return VATCodeLK.Where(Function(x) Not x.Archive).ToList
      End If
    End Get
  End Property


  Private m_InterestSourceLK As List(Of LKInterestSourceViewModel)
  Public Property InterestSourceLK() As List(Of LKInterestSourceViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKInterestSourceViewModel))("InterestSourceLK")
      Else
        Return m_InterestSourceLK
      End If
    End Get
    Set(ByVal value As List(Of LKInterestSourceViewModel))
      m_InterestSourceLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableInterestSourceLK() As List(Of LKInterestSourceViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKInterestSourceViewModel))("AvailableInterestSourceLK")
      Else
        Return InterestSourceLK.Where(Function(x) Not x.Archive).ToList
      End If
    End Get
  End Property


  Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)
  Public Property TortenixFormLK() As List(Of LKTortenixFormViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))("TortenixFormLK")
      Else
        Return m_TortenixFormLK
      End If
    End Get
    Set(ByVal value As List(Of LKTortenixFormViewModel))
      m_TortenixFormLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableTortenixFormLK() As List(Of LKTortenixFormViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))("AvailableTortenixFormLK")
      Else
        Return TortenixFormLK.Where(Function(x) Not x.Archive).ToList
      End If
    End Get
  End Property

  Private m_LeaveReasonLK As List(Of LKLeaveReasonViewModel)
  Public Property LeaveReasonLK() As List(Of LKLeaveReasonViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKLeaveReasonViewModel))("LeaveReasonLK")
      Else
        Return m_LeaveReasonLK
      End If
    End Get
    Set(ByVal value As List(Of LKLeaveReasonViewModel))
      m_LeaveReasonLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableLeaveReasonLK() As List(Of LKLeaveReasonViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKLeaveReasonViewModel))("AvailableLeaveReasonLK")
      Else
        Return LeaveReasonLK.Where(Function(x) Not x.Archive).ToList
      End If
    End Get
  End Property


  Private m_ExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
  Public Property ExamBoardCentreLK() As List(Of LKExamBoardCentreViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKExamBoardCentreViewModel))("ExamBoardCentreLK")
      Else
        Return m_ExamBoardCentreLK
      End If
    End Get
    Set(ByVal value As List(Of LKExamBoardCentreViewModel))
      m_ExamBoardCentreLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableExamBoardCentreLK() As List(Of LKExamBoardCentreViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKExamBoardCentreViewModel))("AvailableExamBoardCentreLK")
      Else
        Return ExamBoardCentreLK.Where(Function(x) Not x.Archive).ToList
      End If
    End Get
  End Property


  Private m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
  Public Property ExamBoardGradeLK() As List(Of LKExamBoardGradeViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKExamBoardGradeViewModel))("ExamBoardGradeLK")
      Else
        Return m_ExamBoardGradeLK
      End If
    End Get
    Set(ByVal value As List(Of LKExamBoardGradeViewModel))
      m_ExamBoardGradeLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableExamBoardGradeLK() As List(Of LKExamBoardGradeViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKExamBoardGradeViewModel))("AvailableExamBoardGradeLK")
      Else
        Return ExamBoardGradeLK.Where(Function(x) Not x.Archive).ToList
      End If
    End Get
  End Property


  Private m_SubjectLK As List(Of LKSubjectViewModel)
  Public Property SubjectLK() As List(Of LKSubjectViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("SubjectLK")
      Else
        Return m_SubjectLK
      End If
    End Get
    Set(ByVal value As List(Of LKSubjectViewModel))
      m_SubjectLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableSubjectLK() As List(Of LKSubjectViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("AvailableSubjectLK")
      Else
        Return SubjectLK.Where(Function(x) Not x.Archive).ToList
      End If
    End Get
  End Property

  ''' <summary>
  ''' Unlike the other lookups, dependency mode reads this from ParentRecordCardViewModel, not
  ''' ParentViewModel, so a separate ParentViewModel passed to the constructor has no effect here.
  ''' </summary>
  Private m_ContactTagLK As List(Of LKContactTagViewModel)
  Public Property ContactTagLK() As List(Of LKContactTagViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentRecordCardViewModel.GetValue(Of List(Of LKContactTagViewModel))("ContactTagLK")
      Else
        Return m_ContactTagLK
      End If
    End Get
    Set(ByVal value As List(Of LKContactTagViewModel))
      m_ContactTagLK = value
    End Set
  End Property
  ''' <summary>
  ''' There is no dependency branch: whichever list ContactTagLK yields is filtered, and a missing
  ''' list gives Nothing instead of an exception.
  ''' </summary>
  Public ReadOnly Property AvailableContactTagLK() As List(Of LKContactTagViewModel)
    Get
      If ContactTagLK IsNot Nothing Then
        Return ContactTagLK.Where(Function(x) Not x.Archive).ToList
      Else
        Return Nothing
      End If
    End Get
  End Property

#End Region

#Region "DesignMode"
  ''' <summary>
  ''' Builds a sample collection with the parameterless constructor and adds one design-mode item
  ''' straight to vmList.
  ''' </summary>
  Public Shared ReadOnly Property ExamSessionApplicantViewModelCollection_DesignMode() As ExamSessionApplicantViewModelCollection
    Get
      Dim vm As New ExamSessionApplicantViewModelCollection
      vm.vmList.Add(ExamSessionApplicantViewModel.ExamSessionApplicantViewModel_DesignMode)
      Return vm
    End Get
  End Property
#End Region

#Region "Properties"

  ''' <summary>
  ''' Typed view of the base class's current item.
  ''' </summary>
  Public ReadOnly Property CurrentExamSessionApplicantViewModel() As ExamSessionApplicantViewModel
    Get
      Return CurrentListViewModel
    End Get
  End Property

  ''' <summary>
  ''' Compares the exact runtime type, so a subclass of ExamSessionViewModel gives False. With no
  ''' record card parent, GetType on Nothing throws.
  ''' </summary>
  Public ReadOnly Property ParentViewIsExamSession() As Boolean
    Get
      Return ParentRecordCardViewModel.GetType Is GetType(ExamSessionViewModel)
    End Get
  End Property

#End Region

#Region " Screen Language "

  ''' <summary>
  ''' Each label asks Language for a key equal to the property name and passes the English text as
  ''' the fallback.
  ''' </summary>
  Public ReadOnly Property PupilDetails_Header() As String
    Get
      Return Language.GetLanguageString("PupilDetails_Header", "Pupil Details")
    End Get
  End Property

  Public ReadOnly Property Debtor_Header() As String
    Get
      Return Language.GetLanguageString("Debtor_Header", "Debtor")
    End Get
  End Property

  Public ReadOnly Property Finance_Header() As String
    Get
      Return Language.GetLanguageString("Finance_Header", "Finance")
    End Get
  End Property

  Public ReadOnly Property ExamDetails_Header() As String
    Get
      Return Language.GetLanguageString("ExamDetails_Header", "Exam Details")
    End Get
  End Property

  Public ReadOnly Property ChangeRequest_Label() As String
    Get
      Return Language.GetLanguageString("ChangeRequest_Label", "Change Request")
    End Get
  End Property

  Public ReadOnly Property LeaveRequest_Label() As String
    Get
      Return Language.GetLanguageString("LeaveRequest_Label", "Leave Request")
    End Get
  End Property

  Public ReadOnly Property Finish_Label() As String
    Get
      Return Language.GetLanguageString("Finish_Label", "Finished")
    End Get
  End Property

  Public ReadOnly Property ChargeDetails_Label() As String
    Get
      Return Language.GetLanguageString("ChargeDetails_Label", "Charge Details")
    End Get
  End Property


#End Region

#Region " Filtering "

  ''' <summary>
  ''' With the filter on, an item is shown only if it is not logically deleted and its Status is A,
  ''' R or M; with the filter off, only logical deletes are hidden. For example, items with Status
  ''' A, R (logically deleted) and X give just A when filtered, and A plus X when not. In the
  ''' filtered branch every item is cast to ExamSessionApplicantViewModel, which throws for any
  ''' other item type. Both branches return a deferred LINQ query, so the filter is re-applied on
  ''' each enumeration.
  ''' </summary>
  Public Overrides Function GetFilteredList() As IEnumerable(Of IPupilActivityViewModel)
    If FilterOn Then
      '  return only those which match the filter criteria
      Return vmList.Where(Function(a) CType(a, ExamSessionApplicantViewModel).ObjectState <> ObjectStateEnum.LogicalDelete _
                                      AndAlso (CType(a, ExamSessionApplicantViewModel).Status = "A" Or CType(a, ExamSessionApplicantViewModel).Status = "R" Or CType(a, ExamSessionApplicantViewModel).Status = "M"))
    Else
      Return vmList.Where(Function(x) x.ObjectState <> ObjectStateEnum.LogicalDelete)
    End If
  End Function

#End Region

End Class
