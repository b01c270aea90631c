''' <summary>
''' Holds a contact's SLA dashboard summary rows and rebuilds them from a list of models. The
''' constructors record the parent and container view models before InitialiseViewModel runs. When
''' no separate parent is given, the updateable parent also becomes ParentViewModel. LoadListAsync
''' clears VmList, creates one attached item per model, awaits each item's data load in turn, then
''' raises a VmList change and moves the current record to the first row.
''' </summary>
Public Class Contact_SelectDashBoardSummaryByContact_SLAViewModelCollection
    Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of Contact_SelectDashBoardSummaryByContact_SLAViewModel)



#Region " Constructors "

        Public Sub New()
            'This has to be here
        End Sub

        Public Sub New(ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel)
            Me.ParentUpdateableViewModel = Nothing
            Me.ParentViewModel = Nothing
            MyBase.IsDependancyViewModel = False
            Me.ParentContainerViewModel = ParentContainerViewModel
            InitialiseViewModel()
        End Sub

        Public Sub New(ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel, _
                      ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel, _
                      Optional ByVal ParentViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel = Nothing)
            Me.ParentUpdateableViewModel = ParentUpdateableViewModel
            If ParentViewModel Is Nothing Then
                Me.ParentViewModel = ParentUpdateableViewModel
            Else
                Me.ParentViewModel = ParentViewModel
            End If
            Me.ParentContainerViewModel = ParentContainerViewModel
            InitialiseViewModel()
        End Sub

    #End Region


#Region " Data Loading "

    Protected Friend Async Function LoadListAsync(ModelList As List(Of Tortenix.Xperios.Models.Contact_SelectDashBoardSummaryByContact_SLAModel)) As Threading.Tasks.Task
        Dim VM As Contact_SelectDashBoardSummaryByContact_SLAViewModel
        Me.VmList.Clear()
        For Each m In ModelList
            ' Each item adds itself to VmList in its constructor, so no Add is needed here.
            ' ItemModel is assigned only after that constructor returns.
            VM = New Contact_SelectDashBoardSummaryByContact_SLAViewModel(Me, True) With {.ItemModel = m}
            Await VM.InitialiseDataloadAsync
        Next
        Me.RaisePropertyChanged("VmList")
        RefreshCollectionList(Tortenix.Xperios.Core.DataEnums.SetCurrentRecordEnum.First)
    End Function


#End Region


End Class
