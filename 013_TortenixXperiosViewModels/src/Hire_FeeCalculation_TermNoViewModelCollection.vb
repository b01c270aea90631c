''' <summary>
''' The ViewModel to Hold the Hire_FeeCalculation_TermNoModel List
''' </summary>
Public Class Hire_FeeCalculation_TermNoViewModelCollection
    Inherits ListBaseViewModelCollection(Of Hire_FeeCalculation_TermNoViewModel)

    ''' <summary>
    ''' Used when the List Collection is a root collection
    ''' </summary>
    Public Sub New()
        ' Flag which identifies that the collection is not dependent on it's parent for its information
        Me.IsDependancyViewModel = False

        ' Root collection: it has no root or parent view model.
        Call Me.InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Use when the list collection contains List Items which a Child of Another record
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel,
                   ByVal ParentViewModel As IUpdateableViewModel)
        ' Root and parent are set before InitialiseViewModel runs, so initialisation sees them.
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = False
        Call Me.InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Loads up the front end collection from a previously obtained Models List Collection
    ''' </summary>
    ''' <param name="ModelList"> The List of Models to be used to populate the collection</param>
    Protected Friend Async Function LoadListAsync(
                    ByVal ModelList As List(Of Models.Hire_FeeCalculation_TermNoModel)
                    ) As Task

        ' Cleared first, so a reload replaces the items instead of appending to them.
        Me.VmList.Clear()

        ' An empty ModelList leaves VmList empty but still raises and refreshes. A ModelList of
        ' Nothing makes For Each throw.
        For Each Model In ModelList

            ' ItemModel is assigned by the With block after the constructor returns and before
            ' InitialiseDataloadAsync runs. Each load is awaited in turn, so items load in
            ' ModelList order.
            Await (New ViewModels.Hire_FeeCalculation_TermNoViewModel(Me, True) With {.ItemModel = Model}).InitialiseDataloadAsync()

        Next

        ' Raised once after all items are loaded, not per item.
        Me.RaisePropertyChanged("VmList")
        Me.RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.DontChange)

    End Function


End Class
