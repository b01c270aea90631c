' Holds prospectus items selected by school as view models, filled from the server through
' ProspectusProxy. GetItems awaits the proxy call, passes the reply to LoadList, and then returns
' that same reply to the caller. LoadList clears vmList only when the reply succeeded, wraps each
' returned model in a view model owned by this collection, and raises change notifications for
' vmList and vmFilteredList. Whenever vmList is non-empty afterwards, it calls SetSelected(-1,
' True), even after a failed reply. LoadLookups needs no server work and completes with True.
Option Explicit On
Option Infer Off
Option Strict On

Imports Tortenix.Core
Imports Tortenix.Core.ServerRequests
Imports System.Threading.Tasks
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels
Imports Zendevio.DataProxy
Imports Zendevio.ViewModels

Public Class Prospectus_SelectItemsBySchoolViewModelCollection
   Inherits ListBaseViewModelCollection(Of Prospectus_SelectItemsBySchoolViewModel)

  Public Sub New()
  End Sub

  ''' <summary>
  ''' Container-only form: clears the record card and parent view model and marks the collection as
  ''' not a dependency; the design-mode property uses it with a Nothing container.
  ''' </summary>
  Public Sub New(ParentContainerViewModel As IContainerViewModel)
    MyBase.New()

    Me.ParentRecordCardViewModel = Nothing
    ParentViewModel = Nothing
    MyBase.IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel

  End Sub
  Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing)
    MyBase.New()

    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    ' With no parent view model given, the record card doubles as parent; otherwise the supplied
    ' one is cast with CType, which throws InvalidCastException if it does not implement
    ' IUpdateableViewModel.
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = CType(ParentViewModel, IUpdateableViewModel)
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel

  End Sub

  Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of Prospectus_SelectItemsBySchoolModel))
    ' On a failed reply the existing list is left as it was and no change notification is raised.
    If ServerReply.Success Then
      vmList.Clear()

      For Each oModel As Prospectus_SelectItemsBySchoolModel In ServerReply.ModelList
        Dim oViewModel As New Prospectus_SelectItemsBySchoolViewModel(Me, True) With {
          .ItemModel = oModel
        }
      Next

      Me.RaisePropertyChanged("vmList")
      Me.RaisePropertyChanged("vmFilteredList")

    End If

    ' Sits outside the Success check, so a failed reply over an older non-empty list still resets
    ' the selection.
    If vmList.Count > 0 Then
      SetSelected(-1, True)
    End If

  End Sub

#Region " Properties "

  ''' <summary>
  ''' Wraps a single model the same way LoadList does and hands the wrapper back to the caller.
  ''' </summary>
  Public Function Add(Prospectus_SelectItemsBySchoolModel As Prospectus_SelectItemsBySchoolModel) As Prospectus_SelectItemsBySchoolViewModel
    Dim oViewModel As New Prospectus_SelectItemsBySchoolViewModel(Me, True) With {
      .ItemModel = Prospectus_SelectItemsBySchoolModel
    }

    Return oViewModel
  End Function

#End Region

  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    'Just make this a dummy function here, as this view model is designed to work with a grid control
  End Sub

#Region " Display Properties "

  Public Shared ReadOnly Property Prospectus_SelectItemsBySchoolViewModelCollection_DesignMode As Prospectus_SelectItemsBySchoolViewModelCollection
    Get
      ' Typing Nothing as IContainerViewModel makes the single-argument constructor the one
      ' chosen.
      Dim oViewModelCollection As New Prospectus_SelectItemsBySchoolViewModelCollection(CType(Nothing, IContainerViewModel))

      oViewModelCollection.vmList.Add(Prospectus_SelectItemsBySchoolViewModel.Prospectus_SelectItemsBySchoolViewModel_DesignMode)

      Return oViewModelCollection
    End Get
  End Property

#End Region

#Region " Client Server Operations "

#Region " Get Items "

  <DebuggerStepThrough()> _
  Public Async Function GetItems(SchoolID As Guid, LanguageCode As String) As Task(Of ServerModelListReplyContext(Of Prospectus_SelectItemsBySchoolModel))
    Dim oDataProxy As New Tortenix.DataProxy.ProspectusProxy
    Dim oServerReply As ServerModelListReplyContext(Of Prospectus_SelectItemsBySchoolModel)

    oServerReply = Await oDataProxy.SelectItemsBySchoolAsync(SchoolID, LanguageCode, False)
    ' The list is loaded before the reply is returned, so callers can read Success and the models
    ' after the list is already updated.
    LoadList(oServerReply)

    Return oServerReply

  End Function

#End Region

#Region " Get Lookups "

  <DebuggerStepThrough()> _
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    ' Wrapping True in a completed task keeps the Async override awaitable without any server
    ' call.
    Dim oResult As Boolean = Await Task.FromResult(True)

    Return oResult
  End Function

#End Region

#End Region

End Class
