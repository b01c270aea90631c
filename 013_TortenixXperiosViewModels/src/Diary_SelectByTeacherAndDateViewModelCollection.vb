#Region " Option Statements "

Option Explicit On
Option Strict On

#End Region

#Region " Imports "

Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

#End Region

''' <summary>
''' Holds the diary entries of one teacher for one date, one view model item per entry returned by
''' the server.
''' </summary>
Public Class Diary_SelectByTeacherAndDateViewModelCollection
  Inherits ListBaseViewModelCollection(Of Diary_SelectByTeacherAndDateViewModel)

#Region " Constructors "

  ''' <summary>
  ''' Creates an empty view model collection.
  ''' </summary>
  Public Sub New()

  End Sub 'New

  ''' <summary>
  ''' Creates a view model collection for the specified parent view model.
  ''' </summary>
  ''' <param name="ParentContainerViewModel">The parent view model that is a container for this view model.</param>
  Public Sub New(
                ByVal ParentContainerViewModel As IContainerViewModel)

    MyBase.New()

    'Store the parent view models.
    Me.ParentUpdateableViewModel = Nothing
    ' This constructor has no updateable parent, so edits in this list are not pushed up to any
    ' parent view model.
    Me.ParentViewModel = Nothing
    Me.IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel 'Note: Set after IsDependancyViewModel!

    'Initialise this view model.
    Me.InitialiseViewModel()
    Me.DefineMenuToolBar()

  End Sub 'New

  ''' <summary>
  ''' Creates a view model collection for the specified updateable parent view model (used to update parent view models when edited).
  ''' </summary>
  ''' <param name="ParentUpdateableViewModel">The parent view model that can be updated by this view model.</param>
  ''' <param name="ParentViewModel">The direct parent view model that is reflected exactly in a control type.</param> 
  Public Sub New(
                ByVal ParentUpdateableViewModel As IUpdateableViewModel,
                ByVal ParentContainerViewModel As IContainerViewModel,
                Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)

    MyBase.New()

    'Store the parent view models.
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' When no direct parent is given, the updateable parent also serves as the direct parent, so
    ' both references point to the same view model.
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel

    'Initialise this view model.
    Me.InitialiseViewModel()
    Me.DefineMenuToolBar()

  End Sub 'New

#End Region

#Region " Methods "

  ''' <summary>
  ''' Add a view model item for the specified item model.
  ''' </summary>
  Public Function Add(
                     ByVal Diary_SelectByTeacherAndDateModel As Diary_SelectByTeacherAndDateModel) _
                                              As Diary_SelectByTeacherAndDateViewModel

    ' The new item is built with this collection as its owner, like the items created when
    ' loading the list.
    Return New Diary_SelectByTeacherAndDateViewModel(Me, True) With {.ItemModel = Diary_SelectByTeacherAndDateModel}
    
  End Function 'Add

  ''' <summary>
  ''' Fill the list of items represented by the view model list.
  ''' </summary>
  Public Async Function GetItemsAsync(
                                  ByVal TeacherID As Guid,
                                  ByVal AsAtDate As Date) _
                                      As Task(Of ServerModelListReplyContext(Of Diary_SelectByTeacherAndDateModel))

    'Save the server reply as an actual server reply.
    Dim ServerReply As ServerModelListReplyContext(Of Diary_SelectByTeacherAndDateModel) =
        Await New DiaryProxy(Me.UseMaster, False).SelectByTeacherAndDateAsync(
                                                                       TeacherID,
                                                                       AsAtDate)
    ' The list is loaded before the reply is returned, so callers see the filled list and can
    ' still check the reply's success.
    Await Me.LoadListAsync(ServerReply)
    Return ServerReply

  End Function 'GetItemsAsync

  ''' <summary>
  ''' Loads the vmList based on the server reply.
  ''' </summary>
  ''' <param name="ServerReply">The server reply as models.</param>
  Private Async Function LoadListAsync(
                                      ByVal ServerReply As ServerModelListReplyContext(Of Diary_SelectByTeacherAndDateModel)) _
                                          As Task

    ' On a failed reply the existing items are kept and no change event is raised, but the
    ' current record is still reset below.
    If ServerReply.Success Then

      'Build the view model list based on the reply.
      Me.VmList.Clear()
      For Each Item As Diary_SelectByTeacherAndDateModel In ServerReply.ModelList

        'Load the model and view model content.
        Dim ViewModel As Diary_SelectByTeacherAndDateViewModel =
          New Diary_SelectByTeacherAndDateViewModel(Me, True) With {.ItemModel = Item}
        ' Items are loaded one at a time, in the order the server returned them.
        Await ViewModel.InitialiseDataloadAsync()

      Next

      'Raise list changed events.
      Me.RaisePropertyChanged(NameOf(vmList))
    End If

    'Set the current record based on the current criteria (most recent by default).
    Me.RefreshCollectionList(SetCurrentRecordEnum.First)

  End Function 'LoadListAsync

#End Region

End Class 'Diary_SelectByTeacherAndDateViewModelCollection
