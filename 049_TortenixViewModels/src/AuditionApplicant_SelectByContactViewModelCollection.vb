Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>
''' The list of audition applicant rows linked to a signed-in contact and debtor, filled from an
''' AuditionApplicantProxy reply.
''' </summary>
Public Class AuditionApplicant_SelectByContactViewModelCollection
  Inherits ListBaseViewModelCollection(Of AuditionApplicant_SelectByContactViewModel)
#Region "Constructors - Default Constructor and constructor accepting ParentContainerViewModel"
  Public Sub New()
    '*** DO NOT CHANGE This allows bootstraper to create you list of ViewModels - with no parent records or container 
  End Sub

  ''' <summary>
  ''' ParentContainerViewModel Constructor
  ''' </summary>
  ''' <param name="ParentContainerViewModel">The Parent ContainerViewModel</param>
  Public Sub New(ParentContainerViewModel As IContainerViewModel)
    'AuditionApplicant_SelectByContactCollectionVM can't be a Child of ANY Record cards
    ParentRecordCardViewModel = Nothing
    ' This constructor serves lists owned only by a container, so both the record card and the
    ' parent view model are cleared.
    ParentViewModel = Nothing
    'mark this viewmodel as not a dependancy viewmodel
    IsDependancyViewModel = False
    'Set the ParentContainerViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub
#End Region

#Region "Constructor handling ParentContainerViewModel and ParentRecordCardViewModel"
  ''' <summary>
  ''' ParentRecordCardViewModel Constructor
  ''' </summary>
  ''' <param name="ParentRecordCardViewModel">The record card viewmodel that this is a dependant of</param>
  ''' <param name="ParentContainerViewModel">The Parent ContainerViewModel</param>
  ''' <param name="ParentViewModel">The Parent ViewModel</param>
  Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As ICommonViewModel = Nothing)
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    If ParentViewModel Is Nothing Then
      ' With no explicit parent, the record card itself acts as the parent view model.
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub
#End Region

#Region "Load List"
  ''' <summary>
  ''' Load the List(Of) AuditionApplicant_SelectByContactViewModelCollection ViewModels from the ServerReply
  ''' </summary>
  ''' <param name="ServerReply">The Type-Safe ServerModelListReplyContext</param>
  Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of AuditionApplicant_SelectByContactModel))
    'If Server Reply was successful then load ModelList from ServerReply
    If ServerReply.Success Then
      'Clear any existing list of vms
      vmList.Clear()
      ' The local variable is never read; each row joins vmList because the constructor is called
      ' with Attach set to True.
      For Each itemmodel As AuditionApplicant_SelectByContactModel In ServerReply.ModelList
        Dim AuditionApplicant_SelectByContactVM As New AuditionApplicant_SelectByContactViewModel(Me, True) With {.ItemModel = itemmodel}
      Next
      RaisePropertyChanged("vmList")
      RaisePropertyChanged("vmFilteredList")
    End If
    ' This check sits outside the Success branch. A failed reply keeps the previous rows, and the
    ' selection call still runs when they exist.
    If vmList.Count > 0 Then
      SetSelected(-1, True)
    End If
  End Sub
#End Region

#Region "User ViewModel Defined Functions and Subroutines"
  ''' <summary>
  ''' Default vmlist.Add method overload; requires creating the Model first
  ''' </summary>
  ''' <param name="AuditionApplicant_SelectByContactModel">The Model for the new ViewModel</param>
  ''' <returns>The newly created ViewModel</returns>
  Public Overloads Function Add(AuditionApplicant_SelectByContactModel As AuditionApplicant_SelectByContactModel) As AuditionApplicant_SelectByContactViewModel
    ' Passing True makes the new row add itself to vmList; the return value only hands it back to
    ' the caller.
    Dim vm As AuditionApplicant_SelectByContactViewModel = New AuditionApplicant_SelectByContactViewModel(Me, True) With {.ItemModel = AuditionApplicant_SelectByContactModel}
    Return vm
  End Function

  ''' <summary>
  ''' Deliberately empty, so a modified item is never re-fetched from the server.
  ''' </summary>
  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    'Not implemented - No post back.
  End Sub
#End Region

#Region "DESIGN TIME DATA"
  Public Shared ReadOnly Property AuditionApplicant_SelectByContactViewModelCollection_DesignMode As AuditionApplicant_SelectByContactViewModelCollection
    Get
      ' A single Nothing argument resolves to the container-only constructor, since the other
      ' overload needs at least two arguments.
      Dim vmc As New AuditionApplicant_SelectByContactViewModelCollection(Nothing)
      'Add any design time data here
      vmc.vmList.Add(AuditionApplicant_SelectByContactViewModel.AuditionApplicant_SelectByContactViewModel_DesignMode)
      Return vmc
    End Get
  End Property
#End Region

#Region "LoadListFromServer Methods"
  Public Async Function GetItems(SignedInContactID As Guid, Debtor As Guid) As Task(Of ServerModelListReplyContext(Of AuditionApplicant_SelectByContactModel))
    Dim proxy As New AuditionApplicantProxy
    Dim reply As ServerModelListReplyContext(Of AuditionApplicant_SelectByContactModel) = Await proxy.SelectByContactAsync(SignedInContactID, Debtor, False)
    ' The list is filled before the reply is returned, so it is loaded once the task completes;
    ' callers can still check Success on the reply.
    LoadList(reply)
    Return reply
  End Function

  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    ' This list has no lookups to load, so the result is always True.
    Return Await Task.FromResult(True)
  End Function
#End Region

End Class
