' Loads the reference lists and single lookup entries that the tuition invite editor binds to.
' LoadLookupsAsync fetches five lists from their proxies once per instance, wraps each returned
' model in a lookup view model, and raises change notifications for the Available and display-name
' properties that depend on each list. It then always awaits LoadLookupsCompletedAsync. Each
' public Ensure method fetches one entry by the key held in its matching property, and the private
' wrappers delegate to them.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TuitionInviteViewModel
  Inherits ListModifyItemBaseViewModel

#Region "Lookups"

  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    If LookupsLoaded = False Then
      ' The flag is set before the first await. A call made while loading is still in progress
      ' therefore skips the fetches and goes straight to the completion step. If a fetch throws,
      ' the flag stays set and the lists are not fetched again.
      LookupsLoaded = True

      'Activity Rate
      Dim _returnContext1 = Await New ActivityRateProxy(UseMaster, False).ActivityRateLookupAsync("").ConfigureAwait(False)
      Dim _modelList1 As New List(Of LKActivityRateViewModel)
      If _returnContext1.Success = True Then
        For Each itm As LKActivityRateModel In _returnContext1.ModelList
          _modelList1.Add(New LKActivityRateViewModel() With {.LKActivityRateModel = itm})
        Next
        ActivityRateLK = _modelList1
      Else
        ' A failed reply leaves the property holding an empty list, and the reply's error detail
        ' is discarded.
        ActivityRateLK = New List(Of LKActivityRateViewModel)
      End If
      ' These names are the properties computed from the list, so bound views re-read them once
      ' the list is replaced.
      RaisePropertyChanged("AvailableActivityRateLK")
      RaisePropertyChanged("TuitionActivityRate_DisplayName")
      RaisePropertyChanged("HireActivityRate_DisplayName")

      'Remission
      Dim _returnContext2 = Await New RemissionProxy(UseMaster, False).RemissionLookupAsync("").ConfigureAwait(False)
      Dim _modelList2 As New List(Of LKRemissionViewModel)
      If _returnContext2.Success = True Then
        For Each itm As LKRemissionModel In _returnContext2.ModelList
          _modelList2.Add(New LKRemissionViewModel() With {.LKRemissionModel = itm})
        Next
        RemissionLK = _modelList2
      Else
        RemissionLK = New List(Of LKRemissionViewModel)
      End If
      RaisePropertyChanged("AvailableRemissionLK")
      RaisePropertyChanged("TuitionRemission_DisplayName")
      RaisePropertyChanged("HireRemission_DisplayName")

      'Resource Group
      Dim _returnContext3 = Await New ResourceGroupProxy(UseMaster, False).ResourceGroupLookupAsync("").ConfigureAwait(False)
      Dim _modelList3 As New List(Of LKResourceGroupViewModel)
      If _returnContext3.Success = True Then
        For Each itm As LKResourceGroupModel In _returnContext3.ModelList
          _modelList3.Add(New LKResourceGroupViewModel() With {.LKResourceGroupModel = itm})
        Next
        ResourceGroupLK = _modelList3
      Else
        ResourceGroupLK = New List(Of LKResourceGroupViewModel)
      End If
      RaisePropertyChanged("AvailableResourceGroupLK")
      RaisePropertyChanged("ResourceGroup_DisplayName")

      'Subject
      Dim _returnContext4 = Await New SubjectProxy(UseMaster, False).SubjectLookupAsync("").ConfigureAwait(False)
      Dim _modelList4 As New List(Of LKSubjectViewModel)
      If _returnContext4.Success = True Then
        For Each itm As LKSubjectModel In _returnContext4.ModelList
          _modelList4.Add(New LKSubjectViewModel() With {.LKSubjectModel = itm})
        Next
        SubjectLK = _modelList4
      Else
        SubjectLK = New List(Of LKSubjectViewModel)
      End If
      RaisePropertyChanged("AvailableSubjectLK")
      RaisePropertyChanged("Subject_DisplayName")

      'Subsidy
      Dim _returnContext5 = Await New SubsidyProxy(UseMaster, False).SubsidyLookupAsync("").ConfigureAwait(False)
      Dim _modelList5 As New List(Of LKSubsidyViewModel)
      If _returnContext5.Success = True Then
        For Each itm As LKSubsidyModel In _returnContext5.ModelList
          _modelList5.Add(New LKSubsidyViewModel() With {.LKSubsidyModel = itm})
        Next
        SubsidyLK = _modelList5
      Else
        SubsidyLK = New List(Of LKSubsidyViewModel)
      End If
      RaisePropertyChanged("AvailableSubsidyLK")
      RaisePropertyChanged("TuitionSubsidy_DisplayName")
      RaisePropertyChanged("HireSubsidy_DisplayName")
    End If

    'await completed
    Await LoadLookupsCompletedAsync()
    Return True
  End Function

#End Region

#Region "Lookups"

#Region "DebtorLK"

  ''' <summary>
  ''' Reads the lookup entry of the debtor. With no debtor nothing is read; on an unsuccessful
  ''' reply the previous entry is kept.
  ''' </summary>
  Public Async Function EnsureDebtor_DebtorLKLoadedAsync() As Task
    ' Debtor is a nullable key, so an unset key ends the method without a call and leaves
    ' Debtor_DebtorLK unchanged.
    If Debtor Is Nothing Then Exit Function
    Dim Response = Await New DebtorProxy(UseMaster, False).DebtorLookupItemAsync(Debtor.Value)
    If Response.Success = True Then Debtor_DebtorLK = New LKDebtorViewModel With {.LKDebtorModel = Response.Model}
  End Function

  ''' <summary>
  ''' Delegates to the public Ensure method and adds no behaviour of its own.
  ''' </summary>
  Private Async Function EnsureDebtor_DebtorLK_LeadDebtorLKLoadedAsync() As Task

    Await EnsureDebtor_DebtorLKLoadedAsync()
  End Function

#End Region

#Region "PupilLK"

  Public Async Function EnsurePupilID_PupilLKLoadedAsync() As Task
    ' Same pattern as the debtor lookup: no key means no fetch, and only a successful reply
    ' replaces PupilID_PupilLK.
    If PupilID Is Nothing Then Exit Function
    Dim Response = Await New PupilProxy(UseMaster, False).PupilLookupItemAsync(PupilID.Value)
    If Response.Success = True Then PupilID_PupilLK = New LKPupilViewModel With {.LKPupilModel = Response.Model}
  End Function

  ''' <summary>
  ''' Delegates to EnsurePupilID_PupilLKLoadedAsync.
  ''' </summary>
  Private Async Function EnsurePupilID_PupilLK_LeadPupilLKLoadedAsync() As Task

    Await EnsurePupilID_PupilLKLoadedAsync()
  End Function

#End Region

#Region "TuitionApplicantLK"

  Public Async Function EnsureTuitionApplicant_TuitionApplicantLKLoadedAsync() As Task
    ' An unset TuitionApplicant skips the fetch. An unsuccessful reply keeps the previous
    ' TuitionApplicant_TuitionApplicantLK.
    If TuitionApplicant Is Nothing Then Exit Function
    Dim Response = Await New TuitionApplicantProxy(UseMaster, False).TuitionApplicantLookupItemAsync(TuitionApplicant.Value)
    If Response.Success = True Then TuitionApplicant_TuitionApplicantLK = New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = Response.Model}
  End Function

  ''' <summary>
  ''' Delegates to the applicant lookup Ensure method without extra work.
  ''' </summary>
  Private Async Function EnsureTuitionApplicant_TuitionApplicantLK_CareerLKLoadedAsync() As Task

    Await EnsureTuitionApplicant_TuitionApplicantLKLoadedAsync()
  End Function

#End Region

#End Region

End Class
