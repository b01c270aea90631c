Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.Utilities
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ApplicationLineViewModelCollection

#Region " Shared Factory Methods "

#Region " Async Shared Factory Methods "

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Loads the application lines that belong to the given bursary into this collection
  ''' </summary>
  ''' <returns>The server reply context holding the loaded models</returns>
  Public Async Function GetItemsByBursary2Async(Bursary2 As Guid, Optional ByVal IncludeApplicationLineDependantsMask As Integer = 0) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
    ' A new proxy is made on each call and uses this collection's UseMaster setting.
    Dim loader As New ApplicationLineProxy(Me.UseMaster, False)
    Dim replyContext As ServerModelListReplyContext(Of ApplicationLineModel)
    ' The dependants mask goes to the proxy unchanged, including the default of 0.
    replyContext = Await loader.GetApplicationLineModelListByBursary2Async(Bursary2, IncludeApplicationLineDependantsMask)
    Await LoadListAsync(replyContext, True)
    ' Lookups are loaded only when this collection stands on its own, not when it is a
    ' dependency of another view model. This runs after the list load, so the list is already
    ' filled even if the lookup call then throws.
    If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()
    ' The caller gets the reply context only after the list and any lookups have loaded.
    Return replyContext
  End Function ' GetItemsByBursary2Async

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Loads the application lines that belong to the given contact into this collection
  ''' </summary>
  ''' <returns>The server reply context holding the loaded models</returns>
  Public Async Function GetItemsByContact1IDAsync(Contact1ID As Guid, Optional ByVal IncludeApplicationLineDependantsMask As Integer = 0) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
    ' These are the same steps as GetItemsByBursary2Async, keyed by contact instead, so keep the
    ' two in step.
    Dim loader As New ApplicationLineProxy(Me.UseMaster, False)
    Dim replyContext As ServerModelListReplyContext(Of ApplicationLineModel)
    replyContext = Await loader.GetApplicationLineModelListByContact1IDAsync(Contact1ID, IncludeApplicationLineDependantsMask)
    Await LoadListAsync(replyContext, True)
    If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()
    Return replyContext
  End Function ' GetItemsByContact1IDAsync

#End Region ' Async Shared Factory Methods

#End Region ' Shared Factory Methods

End Class ' ApplicationLineViewModelCollection
