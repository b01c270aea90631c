Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels

Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' Lists the applicants for one debtor and academic year, wrapping each server model as an item
''' view model.
''' </summary>
Public Class TuitionApplicant_SelectByDebtorAcademicYearViewModelCollection
	Inherits ListBaseViewModelCollection(Of TuitionApplicant_SelectByDebtorAcademicYearViewModel)

#Region "Constructors"
  ''' <summary>
  ''' Read collection with option to specify paramter constraints
  ''' </summary>
	Sub New()
		MyBase.New()
	End Sub
  ''' <summary>
  ''' Read collection with option to specify paramter constraints and parent ViewModel
  ''' </summary>
  ''' <param name="ParentContainerViewModel">Parent Container Viewmodel</param>
	Sub New(ParentContainerViewModel As IContainerViewModel)
		' With only a container parent, both parent view models are cleared and the list is not
		' marked as a dependency.
		Me.ParentUpdateableViewModel = Nothing
		Me.ParentViewModel = Nothing
		MyBase.IsDependancyViewModel = False
		Me.ParentContainerViewModel = ParentContainerViewModel
		InitialiseViewModel()
		DefineMenuToolBar()
	End Sub
  ''' <summary>
  ''' Read collection with option to specify paramter constraints and parent ViewModel
  ''' </summary>
  ''' <param name="ParentUpdateableViewModel">Parent UpdatableViewModel</param>
  ''' <param name="ParentContainerViewModel">Parent Container Viewmodel</param>
	Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
		Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' When no separate ParentViewModel is given, the updateable parent also serves as the parent
    ' view model.
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel
		InitialiseViewModel()
		DefineMenuToolBar()
	End Sub
#End Region

#Region "Methods"

  ''' <summary>
  ''' Add TuitionApplicant_SelectByDebtorAcademicYearViewModel from Model
  ''' </summary>
	Public Overloads Function Add(TuitionApplicant_SelectByDebtorAcademicYearModel As TuitionApplicant_SelectByDebtorAcademicYearModel) As TuitionApplicant_SelectByDebtorAcademicYearViewModel
		Return New TuitionApplicant_SelectByDebtorAcademicYearViewModel(Me, True) With {.ItemModel = TuitionApplicant_SelectByDebtorAcademicYearModel}
	End Function
	Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
	End Sub

  Public Async Function GetItemsAsync(Debtor As Guid, AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectByDebtorAcademicYearModel))

    Dim Result As ServerModelListReplyContext(Of TuitionApplicant_SelectByDebtorAcademicYearModel) = Await _
      New TuitionApplicantProxy(UseMaster, False).SelectByDebtorAcademicYearAsync(Debtor, AcademicYear)
    ' If the reply failed, LoadListAsync leaves the current items in place and the caller still
    ' gets the reply, so callers must check Success themselves.
    Await LoadListAsync(Result)
    Return Result

  End Function

  ''' <summary>
  ''' Load collection items to the View Model
  ''' </summary>
  ''' <param name="ServerReply">Server reply conntaining data to load</param>
  Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of TuitionApplicant_SelectByDebtorAcademicYearModel)) As Task

    'Abort if error occurred
    If Not ServerReply.Success Then Exit Function

    'Iterate reply records 
    VmList.Clear()
    'Iterate the Model List
    For Each Model In ServerReply.ModelList

      ' Items are initialised one after another, and each load is awaited before the next model is
      ' wrapped.
      Await New TuitionApplicant_SelectByDebtorAcademicYearViewModel(Me, True) With {.ItemModel = Model}.InitialiseDataloadAsync

    Next
    'Refresh properties
    RaisePropertyChanged(NameOf(VmList))

    ' Runs only after every item has finished loading and the list change has been raised.
    RefreshCollectionList()

  End Function

#End Region

End Class
