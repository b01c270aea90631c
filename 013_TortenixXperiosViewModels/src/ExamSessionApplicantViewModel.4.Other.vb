Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionApplicantViewModel

  ''' <summary>
  ''' ItemModel is reset before the parent collection fetches by ItemModel.ID; the mask is passed on
  ''' unchanged and is 0 by default.
  ''' </summary>
  Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.ItemModel.Reset()
    Return Await Me.ParentCollection.GetItemAsync(Me.ItemModel.ExamSessionApplicant, IncludeDependantsMask)
  End Function

  ''' <summary>
  ''' Sets the ID, then uses the other overload, which resets ItemModel and fetches.
  ''' </summary>
  Public Overrides Async Function GetItemAsync(ByVal ID As System.Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of Tortenix.Xperios.Core.ServerReplyContext)
    Me.ItemModel.ExamSessionApplicant = ID
    Return Await Me.GetItemAsync(IncludeDependantsMask)
  End Function

  Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
    Return Await MyBase.GetLinkedTablesAsync()
  End Function

  ''' <summary>
  ''' Returns an empty reply; this view model loads no linked tables here.
  ''' </summary>
  Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
    Dim SRC As New ServerReplyContext()
    Return SRC
  End Function

  ''' <summary>
  ''' Saving goes through the parent collection with this item's model, so ParentCollection must be
  ''' set.
  ''' </summary>
  Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
    Return Await Me.ParentCollection.SaveDataAsync(Me.ItemModel)
  End Function

  Public Async Function UpdateLKDataAsync(ExamSessionApplicantProxy As ExamSessionApplicantProxy) As Task
    Await MyBase.UpdateLKDataAsync(ExamSessionApplicantProxy)
  End Function

  ''' <summary>
  ''' Returns without loading when there is no booker lookup or its code has no value. Otherwise it
  ''' loads the first Booker_ContactLK entry of the lookup view model by the booker's contact ID,
  ''' and only when that entry has no valid item. It needs LKExamSessionApplicantViewModel and at
  ''' least one Booker_ContactLK entry.
  ''' </summary>
  Public Async Function EnsureBooker_ContactLKLoadedAsync() As Task
    Dim ContactLK As LKContactViewModel = Me.Booker_ContactLK
    If ContactLK Is Nothing OrElse ContactLK.CodeHasValue = False Then
      Return
    End If
    If Me.LKExamSessionApplicantViewModel.Booker_ContactLK(0).HasValidItem = False Then
      Await Me.LKExamSessionApplicantViewModel.Booker_ContactLK(0).GetItemAsync(ContactLK.CodeModel.ID)
    End If

  End Function

End Class
