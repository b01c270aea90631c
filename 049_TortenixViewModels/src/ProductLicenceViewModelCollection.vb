Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The product licences of one customer, held by the customer record card and built from the
''' customer model's ProductLicenceModels.
''' </summary>
Public Class ProductLicenceViewModelCollection
    Inherits ListBaseViewModelCollection(Of ProductLicenceViewModel)

#Region "Constructors"

    Public Sub New()
    End Sub

    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel,
                   ByVal ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ParentViewModel As ICommonViewModel = Nothing,
                   Optional ByVal IsDependancyViewModel As Boolean = True)
        MyBase.New()
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

#End Region

#Region "LoadList"

    ''' <summary>
    ''' Builds vmList from the customer model's licences.
    ''' </summary>
    Public Sub LoadDependantList(ByVal ItemList As List(Of ProductLicenceModel))
        vmList = New ObjectModel.ObservableCollection(Of ProductLicenceViewModel)
        For Each Model As ProductLicenceModel In ItemList
            Dim LicenceViewModel As New ProductLicenceViewModel(Me, True) With {.ItemModel = Model}
        Next
        If vmList.Count > 0 Then SetSelected(-1, True)
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
    End Sub

#End Region

#Region "Add"

    Public Function Add(ByVal ProductLicenceModel As ProductLicenceModel) As ProductLicenceViewModel
        Return New ProductLicenceViewModel(Me, True) With {.ID = ProductLicenceModel.ProductLicence, .ItemModelBase = ProductLicenceModel}
    End Function

#End Region

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        vmList.Where(Function(List) List.ID = ID).FirstOrDefault()?.RaisePropertyChanged("")
    End Sub

    Public Sub IncrementUpdateStages()
        If ParentRecordCardViewModel IsNot Nothing Then
            If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If
    End Sub

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        Return Await Task.FromResult(True)
    End Function

End Class
