' Keeps a list of view models, each wrapping one Debtor_SelectForZendevioInviteModel. GetItems
' awaits DebtorProxy.SelectForZendevioInviteAsync and passes the reply to LoadList. LoadList
' rebuilds the list, raises change notices for both lists, then calls SetSelected. The
' constructors only set parent links, and a shared property supplies a one-item sample for the
' designer.
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core

Public Class Debtor_SelectForZendevioInviteViewModelCollection
  Inherits ListBaseViewModelCollection(Of Debtor_SelectForZendevioInviteViewModel)


#Region " Constructors "
  Public Sub New()
    'Used in the designer
  End Sub
  ''' <summary>
  ''' Used with no record card: both parent links are cleared and the collection is marked as not a
  ''' dependency.
  ''' </summary>
  Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
    Me.ParentRecordCardViewModel = Nothing
    Me.ParentViewModel = Nothing
    Me.IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub
  Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel,
                 ByVal ParentContainerViewModel As IContainerViewModel,
                 Optional ByVal ParentViewModel As ICommonViewModel = Nothing)
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    ' When no separate parent is given, the record card also acts as the parent view model.
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub
#End Region


#Region " Methods "
  Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of Debtor_SelectForZendevioInviteModel))
    If ServerReply.Success = True Then
      ' The old items are dropped only on success, so a failed reply leaves the earlier list in
      ' place.
      Me.vmList.Clear()
      For Each Model In ServerReply.ModelList
        ' Each item is built with this collection passed in, but nothing here adds it to vmList
        ' directly.
        Dim NewDebtor_SelectForZendevioInviteViewModel As New Debtor_SelectForZendevioInviteViewModel(Me, True) With {.ItemModel = Model}
      Next
      Me.RaisePropertyChanged(NameOf(vmList))
      Me.RaisePropertyChanged(NameOf(vmFilteredList))
    End If
    ' This check runs whether or not the reply succeeded, so items kept after a failure still get
    ' this call.
    If Me.vmList.Count > 0 Then Me.SetSelected(-1, True)

  End Sub

  Public Function Add(ByVal Debtor_SelectForZendevioInviteModel As Debtor_SelectForZendevioInviteModel) As Debtor_SelectForZendevioInviteViewModel
    Dim NewDebtor_SelectForZendevioInviteViewModel As New Debtor_SelectForZendevioInviteViewModel(Me, True) With {.ItemModel = Debtor_SelectForZendevioInviteModel}
    Return NewDebtor_SelectForZendevioInviteViewModel


  End Function

  Public Overrides Sub RefreshModifiedItem(ID As Guid)
  End Sub

#End Region

#Region " Data Access "

  Public Shared ReadOnly Property Debtor_SelectForZendevioInviteViewModelCollection_DesignMode() As Debtor_SelectForZendevioInviteViewModelCollection
    Get
      Dim Results As New Debtor_SelectForZendevioInviteViewModelCollection(CType(Nothing, IContainerViewModel))
      Results.vmList.Add(Debtor_SelectForZendevioInviteViewModel.Debtor_SelectForZendevioInviteViewModel_DesignMode)
      Return Results
    End Get
  End Property

  ''' <summary>
  ''' The reply is returned so the caller can read Success and its other fields after the list is
  ''' loaded.
  ''' </summary>
  Public Async Function GetItems() As Task(Of ServerModelListReplyContext(Of Debtor_SelectForZendevioInviteModel))
    Dim DP As New DebtorProxy
    Dim SR = Await DP.SelectForZendevioInviteAsync(False)

    LoadList(SR)
    Return SR
  End Function

#End Region
  ''' <summary>
  ''' There are no lookups to load, so this returns an already completed True.
  ''' </summary>
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    Return Await Task.FromResult(True)


  End Function

End Class
