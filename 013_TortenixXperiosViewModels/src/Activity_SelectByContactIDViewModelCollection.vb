' Loads the activities linked to one contact from the server and exposes them as view models, with
' filtered views for those where the contact is debtor or booker. Each of the two fetch methods
' calls an ActivityProxy, then passes the reply to LoadListAsync, which rebuilds VmList. The
' ContactID field that the filters compare against is set only by SelectLookupActivityAsync.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.DataProxy
Imports System.Collections.Generic
Imports System.Linq
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.OpenAI


Public Class Activity_SelectByContactIDViewModelCollection
	Inherits ListBaseViewModelCollection(Of Activity_SelectByContactIDViewModel)

	Private ContactID As System.Guid

#Region " Constructors "
   Public Sub New()
   End Sub

   'Constructor for child viewmodels
   Public Sub New(ByVal ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel)

       ' This constructor leaves the item with no parent links and marks it as not a dependency;
       ' setup runs only after the container is assigned.
       ParentUpdateableViewModel = Nothing
       ParentViewModel = Nothing
       IsDependancyViewModel = False
       Me.ParentContainerViewModel = ParentContainerViewModel
       InitialiseViewModel()
       DefineMenuToolBar()

   End Sub

   'Constructor for dependancy viewmodels
   Public Sub New(ByVal ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel, ByVal ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel, Optional ByVal ParentViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel = Nothing)

       Me.ParentUpdateableViewModel = ParentUpdateableViewModel
       ' When no separate parent is passed, the updateable parent also serves as ParentViewModel.
       If ParentViewModel Is Nothing Then Me.ParentViewModel = ParentUpdateableViewModel Else Me.ParentViewModel = ParentViewModel
       Me.ParentContainerViewModel = ParentContainerViewModel
       InitialiseViewModel()
       DefineMenuToolBar()

   End Sub

#End Region


	Overloads Function Add(ByVal Activity_SelectByContactIDModel As Activity_SelectByContactIDModel) As Activity_SelectByContactIDViewModel
		' Uses the same (Me, True) arguments as LoadListAsync, but does not start the item's data
		' load.
		Add = New Activity_SelectByContactIDViewModel(Me, True) With {.ItemModel = Activity_SelectByContactIDModel}
	End Function

	Public ReadOnly Property DebtorActivityList As IEnumerable(Of Activity_SelectByContactIDViewModel)
		Get
			' Debtor can be Nothing, which makes the comparison Nothing; If turns that into False,
			' so those items are left out. If VmList is Nothing, the property returns Nothing.
			Return VmList?.Where(Function(x) If(x.Debtor = ContactID, False))
		End Get
	End Property

	Public ReadOnly Property BookerActivityList As IEnumerable(Of Activity_SelectByContactIDViewModel)
		Get
			Return VmList?.Where(Function(x) If(x.Booker = ContactID, False))
		End Get
	End Property

       Public Async Function GetItemsAsync(ByVal ContactID As System.Guid, ByVal Language As Guid) As Task(Of ServerModelListReplyContext(Of Activity_SelectByContactIDModel))

           ' This path does not update ContactID, so the Debtor and Booker filters keep the last
           ' value set by SelectLookupActivityAsync.
           Dim ServerReply = Await New ActivityProxy(UseMaster, False).SelectByContactIDAsync(ContactID, Language)
           Await LoadListAsync(ServerReply)
           ' The reply is returned even when Success is false, so the caller can check it.
           Return ServerReply

       End Function

       Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Activity_SelectByContactIDModel)) As Task

           ' On failure VmList keeps its earlier items.
           If ServerReply.Success Then

               VmList.Clear()
               For Each ItemModel In ServerReply.ModelList
                   ' Each item's load is awaited before the next one is created, so loads run one
                   ' at a time in reply order.
                   Await New Activity_SelectByContactIDViewModel(Me, True) With {.ItemModel = ItemModel}.InitialiseDataloadAsync
               Next

               RaisePropertyChanged("vmList")

           End If

           ' This runs whether or not the call succeeded, and moves the current record to the
           ' first item.
           RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)

       End Function

       Public Async Function SelectLookupActivityAsync(ByVal ContactID As System.Guid, ByVal Language As Guid) As Task(Of ServerModelListReplyContext(Of Activity_SelectByContactIDModel))

           Me.ContactID = ContactID  'assign parent id to use later for debtor and booker properties as filters
           Dim ServerReply = Await New ActivityProxy().SelectLookupActivityAsync(ContactID, Language)
           Await LoadListAsync(ServerReply)
           Return ServerReply

       End Function
   End Class
