' Holds the list of upcoming-date items under a parent view model and fills it from the server.
' GetItemsAsync asks the AcademicYearTerm proxy for dates as at a given day, then LoadListAsync
' swaps in one view model per returned model and refreshes the list. Each item adds itself to
' VmList in its constructor, which Add and the loader both rely on.
Imports Tortenix.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Core.ViewModels

''' <summary>
''' Class that defines the collection of ViewModel object.
''' Inherits from the ListBaseViewModelCollection(Of T) class and implements IListBaseViewCollection. 
''' </summary>
Public Class AcademicYearTerm_Select_UpcomingDatesViewModelCollection
    Inherits ListBaseViewModelCollection(Of AcademicYearTerm_Select_UpcomingDatesViewModel)

#Region "Constructors"
    ''' <summary>
    ''' Constructor of a container list ViewModel collection that 
    ''' defines 
    ''' </summary>
    Sub New()
    End Sub
    ''' <summary>
    ''' For a list that only has a container: the updateable parent and parent view model are
    ''' cleared, and the list is marked as not a dependency.
    ''' </summary>
    Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        MyBase.New()
        ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
    ''' <summary>
    ''' When ParentViewModel is omitted, the updateable parent serves as both.
    ''' </summary>
    Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, _
                      ByVal ParentContainerViewModel As IContainerViewModel, _
                      Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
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


    ''' <summary>
    ''' The new item joins VmList during construction; its model is set only after that.
    ''' </summary>
    Public Overloads Function Add(ByVal AcademicYearTerm_Select_UpcomingDatesModel As AcademicYearTerm_Select_UpcomingDatesModel) As AcademicYearTerm_Select_UpcomingDatesViewModel

        Dim AcademicYearTerm_Select_UpcomingDatesViewModelItem As New AcademicYearTerm_Select_UpcomingDatesViewModel(Me, True)
        AcademicYearTerm_Select_UpcomingDatesViewModelItem.ItemModel = AcademicYearTerm_Select_UpcomingDatesModel
        Return AcademicYearTerm_Select_UpcomingDatesViewModelItem

    End Function

    ''' <summary>
    ''' AsAtDt is passed to the proxy as is. The reply is returned once the list is loaded, so
    ''' callers can still inspect Success.
    ''' </summary>
    Public Async Function GetItemsAsync(ByVal AsAtDt As Date) As Task(Of ServerModelListReplyContext(Of AcademicYearTerm_Select_UpcomingDatesModel))

        Dim ServerReply = Await (New AcademicYearTermProxy(UseMaster, False)).Select_UpcomingDatesAsync(AsAtDt)
        Await LoadListAsync(ServerReply)
        Return ServerReply

    End Function

    ''' <summary>
    ''' On failure VmList keeps its old items. The refresh below runs whether or not the reply
    ''' succeeded.
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of AcademicYearTerm_Select_UpcomingDatesModel)) As Task

        If ServerReply.Success Then
            'Reset Display Collectiion
            VmList.Clear()
            For Each ModelItem In ServerReply.ModelList
                'Load into a ViewModel
                Dim ModelViewItem = New AcademicYearTerm_Select_UpcomingDatesViewModel(Me, True) With {.ItemModel = ModelItem}
                ' Items are awaited in sequence, so data loads run one at a time in the order the
                ' server returned them.
                Await ModelViewItem.InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("vmList")
        End If
        'Refresh the collection list 
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.LastRecord)

    End Function

End Class
