' Fills the collection with exam session applicant lookup rows, chosen by exam session, pupil or
' debtor, and saves pending changes. Each load method stores the given finance manager and queries
' the applicant proxy. It then rebuilds vmList and wraps each returned lookup model in a lookup
' view model attached to a new applicant view model. Finally it notifies the filtered list and
' resets the selection. UpdateApplicantsAsync uses the stored finance manager and saves the
' finance data, the current applicant's invoice, the sessional charges and then the list itself,
' in that order.
Imports Tortenix.Core

Partial Public Class ExamSessionApplicantViewModelCollection
  Inherits PupilActivityViewModelCollection

  Public Enum vmExamSessionApplicantListLookupEnum
    ContactTag = 0
  End Enum

#Region " Constructors "

#End Region

#Region " Public Properties "
#End Region

#Region " Public Methods "
#End Region

#Region " Data Load Methods "

  ''' <summary>
  ''' Loads ExamSessionApplicant for an ExamSession into the collection
  ''' </summary>
  Public Async Function LoadApplicantsByExamSessionAsync(ExamSession As Guid, FinanceManager As FinanceManager) As Task(Of ServerReplyContext)

    'Set the Finance Manager
    Me.FinanceManager = FinanceManager

#Region "Retrieve the LKList from the database"
    Dim vmDataProxy As New DataProxy.ExamSessionApplicantProxy

    Dim vmLKReplyContext As ServerModelListReplyContext(Of Models.LKExamSessionApplicantModel) _
      = Await vmDataProxy.ExamSessionApplicantLookupByExamSessionAsync(ExamSession, False)

#End Region

    ' The list is replaced before Success is checked, so a failed query leaves the collection
    ' empty instead of keeping the previous applicants.
    vmList = New ObjectModel.ObservableCollection(Of IPupilActivityViewModel)

    If vmLKReplyContext.Success Then
      For Each vmLKMod As Models.LKExamSessionApplicantModel In vmLKReplyContext.ModelList
        Dim lvm As New ExamSessionApplicantViewModel(Me, True)
        Dim vm As New LKExamSessionApplicantViewModel
        vm.LKExamSessionApplicantModel = vmLKMod
        lvm.LKViewModel = vm
      Next
    End If
    ' This is raised once, after the loop, so bindings to the filtered list refresh with the
    ' complete set. The selection is then reset against the new list.
    RaisePropertyChanged("vmFilteredList")
    SetSelected(-1, True)

    ' The reply is returned whether or not the query succeeded, so the caller must check Success.
    Return vmLKReplyContext

  End Function

#End Region

#Region "Update Methods"

  Public Async Function LoadApplicantsByPupilAsync(PupilID As Guid, FinanceManager As FinanceManager) As Task(Of ServerReplyContext)

    'Set the Finance Manager
    Me.FinanceManager = FinanceManager

#Region "Retrieve the LKList from the database"
    Dim vmDataProxy As New DataProxy.ExamSessionApplicantProxy

    ' The filter is a text condition built from the GUID's string form inside single quotes,
    ' giving PupilID ='<guid>'.
    Dim vmLKReplyContext As Models.ServerLKModelListReplyContext(Of Models.LKExamSessionApplicantModel) _
      = Await vmDataProxy.ExamSessionApplicantLookupAsync("PupilID ='" & PupilID.ToString & "'", False)

#End Region

    vmList = New ObjectModel.ObservableCollection(Of IPupilActivityViewModel)

    If vmLKReplyContext.Success Then
      For Each vmLKMod As Models.LKExamSessionApplicantModel In vmLKReplyContext.ModelList
        Dim lvm As New ExamSessionApplicantViewModel(Me, True)
        Dim vm As New LKExamSessionApplicantViewModel
        vm.LKExamSessionApplicantModel = vmLKMod
        lvm.LKViewModel = vm
      Next
    End If
    RaisePropertyChanged("vmFilteredList")
    SetSelected(-1, True)

    Return vmLKReplyContext

  End Function

  Public Async Function LoadApplicantsByDebtorAsync(Debtor As Guid, FinanceManager As FinanceManager) As Task(Of ServerReplyContext)

    'Set the Finance Manager
    Me.FinanceManager = FinanceManager

#Region "Retrieve the LKList from the database"
    Dim vmDataProxy As New DataProxy.ExamSessionApplicantProxy

    ' Unlike the pupil filter, the Debtor column is qualified with its table name.
    Dim vmLKReplyContext As Models.ServerLKModelListReplyContext(Of Models.LKExamSessionApplicantModel) _
      = Await vmDataProxy.ExamSessionApplicantLookupAsync("tblExamSessionApplicant.Debtor ='" & Debtor.ToString & "'", False)

#End Region

    vmList = New ObjectModel.ObservableCollection(Of IPupilActivityViewModel)

    If vmLKReplyContext.Success Then
      For Each vmLKMod As Models.LKExamSessionApplicantModel In vmLKReplyContext.ModelList
        Dim lvm As New ExamSessionApplicantViewModel(Me, True)
        Dim vm As New LKExamSessionApplicantViewModel
        vm.LKExamSessionApplicantModel = vmLKMod
        lvm.LKViewModel = vm
      Next
    End If
    RaisePropertyChanged("vmFilteredList")
    SetSelected(-1, True)

    Return vmLKReplyContext

  End Function

#End Region

#Region "Save Methods"

  ''' <summary>
  ''' The saves run in a fixed order. The reply of the first failing step is returned at once, and
  ''' later steps are left unsaved. When every optional step is skipped, the returned reply comes
  ''' solely from UpdateListAsync.
  ''' </summary>
  Public Async Function UpdateApplicantsAsync() As Task(Of ServerReplyContext)

    Dim vmReplyContext As New ServerReplyContext

    'Save the Finance Record
    If FinanceManager IsNot Nothing Then
      vmReplyContext = Await FinanceManager.UpdateAsync
      If vmReplyContext.Success = False Then Return vmReplyContext
    End If

    'Must also Save the Invoice
    If CurrentListViewModel?.DLInvoiceViewModelCollection IsNot Nothing _
      AndAlso CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel IsNot Nothing _
      AndAlso CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel.ItemModel IsNot Nothing Then
      ' With no applicant chosen (a new session) there is no invoice to save. An unmodified
      ' invoice causes no save call.
      If CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel.ItemModel.IsModified Then
        vmReplyContext = Await CurrentListViewModel.DLInvoiceViewModelCollection.UpdateListAsync()
        If vmReplyContext.Success = False Then Return vmReplyContext
      End If
    End If

    'Save the Sessional Chargers
    If ContactActivityViewModelCollection IsNot Nothing Then
      ' After a successful save, the sessional charge collection is cleared and set to Nothing. A
      ' later call therefore skips this step until the collection is assigned again.
      vmReplyContext = Await ContactActivityViewModelCollection.UpdateListAsync
      If vmReplyContext.Success Then
        ContactActivityViewModelCollection.ClearCollection()
        ContactActivityViewModelCollection = Nothing
      Else
        Return vmReplyContext
      End If
    End If

    'Save everything else
    vmReplyContext = Await UpdateListAsync()

    Return vmReplyContext

  End Function

#End Region

End Class
