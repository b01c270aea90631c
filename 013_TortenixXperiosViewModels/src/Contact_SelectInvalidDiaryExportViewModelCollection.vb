' Holds the list of Contact_SelectInvalidDiaryExportViewModel items, one for each row returned by
' ContactProxy.SelectInvalidDiaryExportAsync. GetItemsAsync fetches the rows and passes them to
' LoadListAsync, which rebuilds VmList and then refreshes the current record. Items register
' themselves in VmList from their own constructor, so Add and LoadListAsync only create and fill
' them. The constructors record the parent view models that each item later reaches through
' ParentCollection.
Option Explicit On
Option Infer Off
Option Strict On

Imports HtmlAgilityPack

Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels


Public Class Contact_SelectInvalidDiaryExportViewModelCollection
    Inherits ListBaseViewModelCollection(Of Contact_SelectInvalidDiaryExportViewModel)

#Region "Constructors"

    ''' <summary>
    ''' Used by the item's design-mode property; it leaves the parents unset and skips
    ''' InitialiseViewModel and DefineMenuToolBar.
    ''' </summary>
    Public Sub New()
    End Sub
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        MyBase.New
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = CType(Nothing, IUpdateableViewModel)
        Me.IsDependancyViewModel = False

        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' When ParentViewModel is omitted, ParentUpdateableViewModel fills both parent roles.
    ''' </summary>
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel,
                    Optional ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        If (ParentViewModel Is Nothing) Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = CType(ParentViewModel, IUpdateableViewModel)
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
#End Region


    ''' <summary>
    ''' The new item adds itself to VmList in its constructor; unlike LoadListAsync, this method
    ''' does not await InitialiseDataloadAsync.
    ''' </summary>
    Public Overloads Function Add(ByVal Contact_SelectInvalidDiaryExportModel As Contact_SelectInvalidDiaryExportModel) As Contact_SelectInvalidDiaryExportViewModel
        Dim vm As Contact_SelectInvalidDiaryExportViewModel

        vm = New Contact_SelectInvalidDiaryExportViewModel(Me, True)
        vm.ItemModel = Contact_SelectInvalidDiaryExportModel
        Return vm
    End Function

    Public Overloads Async Function GetItemsAsync() As Task(Of ServerModelListReplyContext(Of Contact_SelectInvalidDiaryExportModel))
        Dim ServerReply As ServerModelListReplyContext(Of Contact_SelectInvalidDiaryExportModel)


        ' UseMaster is passed through to the proxy, and the reply is returned so callers can check
        ' Success and the model list themselves.
        ServerReply = Await New ContactProxy(UseMaster, False).SelectInvalidDiaryExportAsync()
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    Private Overloads Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Contact_SelectInvalidDiaryExportModel)) As Task
        Dim vm As Contact_SelectInvalidDiaryExportViewModel
        Dim ItemModel As Contact_SelectInvalidDiaryExportModel
        Dim Reply As ServerReplyContext


        ' On a failed reply the existing VmList is kept unchanged, but RefreshCollectionList still
        ' runs below.
        If (ServerReply.Success = True) Then
            Me.VmList.Clear()
            For Each ItemModel In ServerReply.ModelList
                vm = New Contact_SelectInvalidDiaryExportViewModel(Me, True)
                vm.ItemModel = ItemModel
                ' Items are initialised one at a time, in server order, before the next one is
                ' created.
                Reply = Await vm.InitialiseDataloadAsync()
            Next

            RaisePropertyChanged("vmList")
        End If

        ' Resets the current record to the first item after both successful and failed loads.
        RefreshCollectionList(SetCurrentRecordEnum.First)
    End Function

End Class
