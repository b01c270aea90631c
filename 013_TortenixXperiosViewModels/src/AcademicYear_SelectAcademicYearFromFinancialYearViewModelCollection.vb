' Holds the academic-year item view models fetched for one financial year and rebuilds them from
' each server reply. GetItemsAsync calls the academic-year proxy, passes the reply to
' LoadListAsync and returns that same reply so the caller can check whether it succeeded. Items
' join the list through their own constructor, which appends each attached item to VmList.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class AcademicYear_SelectAcademicYearFromFinancialYearViewModelCollection
    Inherits ListBaseViewModelCollection(Of AcademicYear_SelectAcademicYearFromFinancialYearViewModel)

#Region " Methods - construction / initialisation "

    Public Sub New()

        MyBase.New()

    End Sub

    ''' <summary>
    ''' Used when the list stands alone under a container, with no updateable or parent view model
    ''' and not as a dependency.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)

        ParentUpdateableViewModel = Nothing
        ParentViewModel = Nothing
        IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel

        ' Setup with the default UI strings.
        InitialiseViewModel()

    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
                   ParentContainerViewModel As IContainerViewModel,
                   Optional ParentViewModel As IUpdateableViewModel = Nothing)

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' ParentViewModel falls back to the updateable parent when none is passed.
        If ParentViewModel Is Nothing Then Me.ParentViewModel = ParentUpdateableViewModel Else Me.ParentViewModel = ParentViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel

        ' Setup with the default UI strings.
        InitialiseViewModel()

    End Sub

#End Region
#Region " Methods - Item Management "

    Public Function Add(AcademicYear_SelectAcademicYearFromFinancialYearModel As AcademicYear_SelectAcademicYearFromFinancialYearModel) As AcademicYear_SelectAcademicYearFromFinancialYearViewModel

        ' The constructor adds the item to VmList before the With block assigns its model, and
        ' unlike loaded items no data-load initialisation is run.
        Return New AcademicYear_SelectAcademicYearFromFinancialYearViewModel(Me, True) With {.ItemModel = AcademicYear_SelectAcademicYearFromFinancialYearModel}

    End Function

#End Region

    Public Async Function GetItemsAsync(FinancialYear As Integer) As Task(Of ServerModelListReplyContext(Of AcademicYear_SelectAcademicYearFromFinancialYearModel))
        Dim ServerReply = Await New AcademicYearProxy(Me.UseMaster, False).SelectAcademicYearFromFinancialYearAsync(FinancialYear)
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of AcademicYear_SelectAcademicYearFromFinancialYearModel)) As Task
        ' A failed reply leaves the current items in place, yet RefreshCollectionList still runs;
        ' a successful reply with no models leaves the list empty.
        If ServerReply.Success Then
            VmList.Clear()
            For Each Model In ServerReply.ModelList
                ' Items are initialised one at a time, each data load awaited before the next item
                ' is created.
                Await (New AcademicYear_SelectAcademicYearFromFinancialYearViewModel(Me, True) With {.ItemModel = Model}).InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("VmList")
        End If
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End Function

End Class
