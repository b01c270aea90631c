Option Strict Off

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class AuditionApplicantViewModelCollection

#Region "List Get Methods"
  ''' <summary>
  ''' Gets a list of <see cref="AuditionApplicantModel"/> items
  ''' </summary>
  ''' <param name="PupilID">A filter to be applied in the retrieval process</param>
  ''' <param name="IncludeAuditionApplicantDependantsMask">A bitmasked set of dependant objects to be included..</param>
  ''' <param name="ClearList">Flag to indicate if the current list of items should be cleared.  Default is false.</param>
  Public Async Function GetItemsByPupilIDAsync(ByVal PupilID As Guid, Optional ByVal IncludeAuditionApplicantDependantsMask As Integer = 0, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
    ' A new proxy is created for each call. The dependants mask is sent unchanged, and the
    ' default 0 sets no bits.
    Dim ListReply = Await New AuditionApplicantProxy(UseMaster, False).GetAuditionApplicantModelListByPupilIDAsync(PupilID, IncludeAuditionApplicantDependantsMask)

    ' The list is filled before lookups are requested. ClearList is passed on unchanged, so by
    ' default the current items are not cleared.
    Await LoadListAsync(ListReply, ClearList)

    ' Dependency view models skip the lookup load and leave LookupsLoaded as it was.
    If Not Me.IsDependancyViewModel Then
      ' The result overwrites LookupsLoaded on every call, so a False result replaces an earlier
      ' True.
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()
    End If

    ' The reply given to LoadListAsync is returned as is, so callers can inspect the server
    ' result.
    Return ListReply
  End Function

  ''' <summary>
  ''' Gets a list of <see cref="AuditionApplicantModel"/> items
  ''' </summary>
  ''' <param name="Remission">A filter to be applied in the retrieval process</param>
  ''' <param name="IncludeAuditionApplicantDependantsMask">A bitmasked set of dependant objects to be included..</param>
  ''' <param name="ClearList">Flag to indicate if the current list of items should be cleared.  Default is false.</param>
  Public Async Function GetItemsByRemissionAsync(ByVal Remission As Guid, Optional ByVal IncludeAuditionApplicantDependantsMask As Integer = 0, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
    ' Same steps as GetItemsByPupilIDAsync, filtered by remission instead.
    Dim ListReply = Await New AuditionApplicantProxy(UseMaster, False).GetAuditionApplicantModelListByRemissionAsync(Remission, IncludeAuditionApplicantDependantsMask)

    Await LoadListAsync(ListReply, ClearList)

    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()
    End If

    Return ListReply
  End Function

  ''' <summary>
  ''' Gets a list of <see cref="AuditionApplicantModel"/> items
  ''' </summary>
  ''' <param name="Subsidy">A filter to be applied in the retrieval process</param>
  ''' <param name="IncludeAuditionApplicantDependantsMask">A bitmasked set of dependant objects to be included..</param>
  ''' <param name="ClearList">Flag to indicate if the current list of items should be cleared.  Default is false.</param>
  Public Async Function GetItemsBySubsidyAsync(ByVal Subsidy As Guid, Optional ByVal IncludeAuditionApplicantDependantsMask As Integer = 0, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
    ' Same steps as GetItemsByPupilIDAsync, filtered by subsidy instead.
    Dim ListReply = Await New AuditionApplicantProxy(UseMaster, False).GetAuditionApplicantModelListBySubsidyAsync(Subsidy, IncludeAuditionApplicantDependantsMask)

    Await LoadListAsync(ListReply, ClearList)

    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()
    End If

    Return ListReply
  End Function

  ''' <summary>
  ''' Gets a list of <see cref="AuditionApplicantModel"/> items
  ''' </summary>
  ''' <param name="VATCode">A filter to be applied in the retrieval process</param>
  ''' <param name="IncludeAuditionApplicantDependantsMask">A bitmasked set of dependant objects to be included..</param>
  ''' <param name="ClearList">Flag to indicate if the current list of items should be cleared.  Default is false.</param>
  Public Async Function GetItemsByVATCodeAsync(ByVal VATCode As Guid, Optional ByVal IncludeAuditionApplicantDependantsMask As Integer = 0, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
    ' Same steps as GetItemsByPupilIDAsync, filtered by VAT code instead.
    Dim ListReply = Await New AuditionApplicantProxy(UseMaster, False).GetAuditionApplicantModelListByVATCodeAsync(VATCode, IncludeAuditionApplicantDependantsMask)

    Await LoadListAsync(ListReply, ClearList)

    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()
    End If

    Return ListReply
  End Function

#End Region

End Class
