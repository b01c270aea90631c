' Loads, saves and resolves a lookup for one online payment record through OnlinePaymentProxy.
' GetItem by ID stores the ID and delegates to the parameterless overload. That overload fetches
' only when an update is required and keeps the model on success. Save chains a check, hooks and
' the update, stopping at the first failed reply. The lookup method caches a card schedule line
' view model per ID.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels



Partial Public Class OnlinePaymentViewModel
  Inherits ListModifyItemBaseViewModel
#Region "Base Methods"
  <System.Diagnostics.DebuggerStepThrough()>
  Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' The ID must be set before delegating, because the other overload reads Me.ID for the fetch.
    Me.ID = ID
    Return Await Me.GetItem(IncludeDependantsMask)
  End Function


  <System.Diagnostics.DebuggerStepThrough()>
  Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.IncludeDependantsMask = IncludeDependantsMask

    ' When nothing needs refreshing, an empty reply is returned and the server is not called.
    If Me.UpdateRequired = False Then
      Return New ServerReplyContext
    End If
    ' Lookups are loaded only when the item has no parent collection.
    If Me.ParentCollection Is Nothing Then
      Dim temp = Me.LookupsLoaded
      Me.LookupsLoaded = Await Me.LoadLookups()
    End If
    Me.BeforeGetItem()
    
    Dim oProxy As New OnlinePaymentProxy
    Dim oReply As ServerModelReplyContext(Of OnlinePaymentModel)
    oReply = Await oProxy.GetOnlinePaymentAsync(Me.ID, False)
    If oReply.Success Then
      ' A successful call with no model becomes a failed reply with a not-found error, so callers
      ' only need to check Success.
      If oReply.Model Is Nothing Then
        oReply.ResultInformation = ""
        oReply.Success = False
        oReply.ErrorContext = New ErrorContext(
          String.Format("OnlinePayment with ID {0} not found", Me.ID), "", ""
        )
        Return oReply.ToServerReplyContext
      Else
        Me.ItemModel = oReply.Model
        Me.LoadLinkedTables()
        Me.AfterGetItem()
        Me.RaisePropertyChanged("")
        ' Reset after loading and notifying, so a freshly fetched item starts unmodified.
        Me.Modified = False
      End If
    End If
    Return oReply.ToServerReplyContext
  End Function

#End Region 'Regions "Base Methods"

#Region "Save Methods"

  <System.Diagnostics.DebuggerStepThrough()>
  Public Overrides Async Function Save() As Task(Of ServerReplyContext)
    ' Each step runs only if the previous reply succeeded, and the first failure is returned as
    ' is.
    Dim oReply As ServerReplyContext = Me.OKToSave
    If oReply.Success Then oReply = Await Me.BeforeUpdateUserCode

    If oReply.Success Then
      Dim oProxy As New OnlinePaymentProxy
      oReply = Await oProxy.UpdateOnlinePaymentAsync(
        Me.ItemModel, False
      )
    End If
    If oReply.Success Then
      oReply = Await Me.AfterUpdateUserCode
      ' Modified is cleared only when every step, including the after-update hook, succeeds.
      If oReply.Success Then Me.Modified = False
    End If
    Return oReply
  End Function

#End Region 'Regions "Save Methods"

#Region "Initial Data Methods"
  <System.Diagnostics.DebuggerStepThrough()>
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    ' No lookups are fetched for this type, so the method only sets the flag and returns a
    ' completed True.
    Me.LookupsLoaded = True

    Return Await Task.FromResult(Of Boolean)(True)
  End Function

#End Region ' Region "Initial Data Methods"

#Region "Lookup support"
  <System.Diagnostics.DebuggerStepThrough()>
  Public Async Function EnsureCardScheduleLine_CardScheduleLineLKLoaded() As Task
    ' A fetch happens only when nothing is cached or the cached ID differs from CardScheduleLine,
    ' so repeated calls for the same ID reuse the cache.
    If Me.m_CardScheduleLine_CardScheduleLineLK Is Nothing OrElse
        Me.m_CardScheduleLine_CardScheduleLineLK.ID <> Me.CardScheduleLine Then

      Dim oCardScheduleLineProxy As New DataProxy.CardScheduleLineProxy
      Dim oReply As ServerLKModelReplyContext(Of LKCardScheduleLineModel)
      ' CardScheduleLine must have a value here, since .Value is read directly.
      oReply = Await oCardScheduleLineProxy.CardScheduleLineLookupItemAsync(Me.CardScheduleLine.Value, False)
      ' On failure the error is shown and the cache is left unchanged, so a later call tries
      ' again.
      If Not oReply.Success Then
        DisplayErrorMessage("Lookup CardScheduleLine", oReply.ErrorContext, Nothing)
      Else
        Me.m_CardScheduleLine_CardScheduleLineLK = New LKCardScheduleLineViewModel() With {
          .LKCardScheduleLineModel = oReply.Model
        }
        Me.RaisePropertyChanged("CardScheduleLine_CardScheduleLineLK")
        Me.RaisePropertyChanged("CardScheduleLine_DisplayName")
        Me.LookupPopulated("CardScheduleLine_CardScheduleLineLK")
      End If
    End If
  End Function

#End Region 'Lookup support


End Class
