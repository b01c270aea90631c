''' <summary>
'''Defines the Collection class behaviours for a list of  models. 
''' </summary>
''' <remarks>Although this class is partial and can be extended, any changes will be lost when changes are made to the table and the view model regenerated.</remarks>

Partial Public Class GroupMember_FeeCalculation_PaymentScheduleViewModelCollection
    Inherits ListBaseViewModelCollection(Of GroupMember_FeeCalculation_PaymentScheduleViewModel)

#Region "New Instance"

    ''' <summary>
    ''' Constructor for a view model collection representing a list of associated objects used as dependancies.
    ''' </summary>
    Public Sub New()
        Me.IsDependancyViewModel = False
        Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Constructor for a view model collection of child objects  
    ''' </summary>
    ''' <param name="RootViewModel">The root parent view model.</param>
    ''' <param name="ParentViewModel">The parent view model.</param>
    ''' <remarks>Collections of depend on a parent object</remarks>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = False
        Me.InitialiseViewModel()
    End Sub


#End Region


#Region " Load List "


    ''' <summary>
    ''' Extention added to each collection view model  - for populating the view model collection from a Model List
    ''' </summary>
    ''' <remarks></remarks>
    Protected Friend Async Function LoadListAsync(ByVal ModelList As List(Of Models.GroupMember_FeeCalculation_PaymentScheduleModel)) As Threading.Tasks.Task
        ' Reloading replaces the contents rather than appending to them. If ModelList is Nothing,
        ' the loop throws after the list has already been cleared.
        Me.VmList.Clear()
        For Each m_Grp_FeeCalc_Pay As Models.GroupMember_FeeCalculation_PaymentScheduleModel In ModelList
            ' Items load one at a time in ModelList order, and each is awaited before the next
            ' starts. No reference is kept here, so an item reaches VmList only if its constructor
            ' attaches it when passed True.
            Await (New GroupMember_FeeCalculation_PaymentScheduleViewModel(Me, True) With {.ItemModel = m_Grp_FeeCalc_Pay}).InitialiseDataloadAsync()
        Next
        Me.RaisePropertyChanged("VmList")
        ' The notification and refresh run once, after every item has loaded, and still run for an
        ' empty list. The refresh then selects the first record.
        Me.RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.First)
    End Function

#End Region


End Class
