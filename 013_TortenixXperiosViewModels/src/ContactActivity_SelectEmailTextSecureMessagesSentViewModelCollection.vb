' Fetches the sent secure email and text messages for one contact and presents them as a list of
' child view models. GetItemsAsync passes the contact ID, Take and Offset to ContactActivityProxy,
' then hands the reply to LoadListAsync, which rebuilds and refreshes the list. The constructors
' set the parent links before running initialisation and toolbar setup.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class ContactActivity_SelectEmailTextSecureMessagesSentViewModelCollection : Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of ContactActivity_SelectEmailTextSecureMessagesSentViewModel)

#Region "Constructors & Initialisation"

  Public Sub New()
    MyBase.New
  End Sub

  ''' <summary>
  ''' This container-only form leaves both updateable parent links empty and marks this collection
  ''' as not a dependency view model.
  ''' </summary>
  Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
    MyBase.New

    Me.ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing
    MyBase.IsDependancyViewModel = False

    'Set the parent container view model
    Me.ParentContainerViewModel = ParentContainerViewModel

    ' The parent links are assigned first so that initialisation sees their final values.
    Me.InitialiseViewModel()

    Me.DefineMenuToolBar()

  End Sub

  Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
                 ByVal ParentContainerViewModel As IContainerViewModel,
                 Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
    MyBase.New

    Me.ParentUpdateableViewModel = ParentUpdateableViewModel

    ' When ParentViewModel is omitted, the updateable parent also serves as the parent view model.
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If

    'Set the parent container view model
    Me.ParentContainerViewModel = ParentContainerViewModel

    Me.InitialiseViewModel()

    Me.DefineMenuToolBar()

  End Sub

  ''' <summary>
  ''' Returns a child owned by this collection with the given model as its ItemModel, and unlike
  ''' LoadListAsync it does not await InitialiseDataloadAsync.
  ''' </summary>
  Public Overloads Function Add(ByVal ContactActivity_SelectEmailTextSecureMessagesSentModel As ContactActivity_SelectEmailTextSecureMessagesSentModel) As ContactActivity_SelectEmailTextSecureMessagesSentViewModel

#Disable Warning BC42016 ' Conversion from 'ContactActivity_SelectEmailTextSecureMessagesSentModel' to 'ViewModelKeyModelBase' implicitly.
    Return New ContactActivity_SelectEmailTextSecureMessagesSentViewModel(Me, True) With {.ItemModel = ContactActivity_SelectEmailTextSecureMessagesSentModel}
#Enable Warning BC42016 ' Conversion from 'ContactActivity_SelectEmailTextSecureMessagesSentModel' to 'ViewModelKeyModelBase' implicitly.

  End Function

  Public Async Function GetItemsAsync(ByVal ContactID As Guid,
                                       ByVal Take As Integer,
                                       ByVal Offset As Integer) As Task(Of ServerModelListReplyContext(Of ContactActivity_SelectEmailTextSecureMessagesSentModel))

    Dim ServerReply = Await New ContactActivityProxy(Me.UseMaster, False).SelectEmailTextSecureMessagesSentAsync(ContactID, Take, Offset)

    Await Me.LoadListAsync(ServerReply)

    ' The reply is returned whether or not it succeeded, so callers can check Success themselves.
    Return ServerReply

  End Function

  Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ContactActivity_SelectEmailTextSecureMessagesSentModel)) As Task

    ' A failed reply leaves the existing list as it is, but the refresh below still runs.
    If ServerReply.Success Then

      'Clear the View Model's list of View Models
      Me.VmList.Clear()

      For Each model In ServerReply.ModelList

#Disable Warning BC42016 ' Conversion from 'ContactActivity_SelectEmailTextSecureMessagesSentModel' to 'ViewModelKeyModelBase' implicitly.
        ' Each child's data load is awaited in turn before the next one is created.
        Await New ContactActivity_SelectEmailTextSecureMessagesSentViewModel(Me, True) With {.ItemModel = model}.InitialiseDataloadAsync
#Enable Warning BC42016 ' Conversion from 'ContactActivity_SelectEmailTextSecureMessagesSentModel' to 'ViewModelKeyModelBase' implicitly.

      Next

      ' One change notification is raised after the whole loop rather than one per item.
      Me.RaisePropertyChanged("vmList")

    End If

    Me.RefreshCollectionList(SetCurrentRecordEnum.RetainCurrentRecord)

  End Function

#End Region

End Class
