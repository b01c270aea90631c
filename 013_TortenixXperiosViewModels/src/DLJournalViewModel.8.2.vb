Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.ComponentModel

''' <summary>
''' Represents a single DLJournal model.
''' </summary>
''' <remarks>Implements the RowView logic</remarks>
Public Partial Class DLJournalViewModel
  Inherits ContactLedgerViewModel


#Region " Parent Handlers "
  Protected Friend Overrides Function UpdateFromParent(parent As UpdateableViewModel, Optional noChangeEvent As Boolean = False) As Boolean
    Dim retval = MyBase.UpdateFromParent(parent, noChangeEvent)

    Return retval
  End Function

  Protected Overrides Sub OnPropertyChanged(e As PropertyChangedEventArgs)
    MyBase.OnPropertyChanged(e)
  End Sub
#End Region

#Region " Overrides "

  ''' <summary>
  ''' Loads or reloads data for this object and its children
  ''' </summary>
  ''' <returns></returns>
  Public Overrides Async Function LoadDataAsync(itemId As Integer, includeDependantsMask As Integer) As Task(Of ServerReplyContext)
    ' Stored first, so the update check and every load below use the mask passed to this call.
    IncludeDependantsMask = includeDependantsMask

    'Skip updating if this has no changes.
    If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext

    'Load any required lookups
    'The addition of an object to the parent collection performs the same task.
    If ParentCollection Is Nothing Then LookupsLoaded = Await LoadLookupsAsync()

    BeforeGetItem()

    Dim result = Await (New DLJournalProxy(UseMaster, noSearch:=False)).GetDLJournalAsync(itemId)
    If result.Success Then
      ' A successful fetch with no entry is reported as a failure; the result information is
      ' cleared so the caller sees only the not-found error for this ID.
      If result.Model Is Nothing Then
        result.ResultInformation = ""
        result.Success = False
        result.ErrorContext = New ErrorContext($"DLJournal with ID {itemId} not found")
        Return result.ToServerReplyContext
      Else
        ' The entry is stored before the linked tables and after-load steps run, so they follow
        ' the newly fetched entry.
        ItemModel = result.Model
      End If

      Await LoadLinkedTablesAsync()

      Await AfterGetItemAsync()

      'Each time update is called, this forces a reload of the root object.
      Modified = False

    End If
    ' On a failed fetch the current entry, linked tables and Modified flag are left unchanged.
    Return result.ToServerReplyContext
  End Function


#End Region

End Class
