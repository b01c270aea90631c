Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' Holds one item viewmodel per model the server returns after booking an applicant as a pupil
''' for an academic year from a start date.
''' </summary>
Public Class TuitionApplicant_RediarisePupilViewModelCollection
    Inherits ListBaseViewModelCollection(Of TuitionApplicant_RediarisePupilViewModel)

#Region " Constructor "

    ''' <summary>
    ''' Initalise a new instance of the collection container.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Initalise a new instance of the collection container.
    ''' </summary>
    ''' <param name="ParentContainerViewModel"></param>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        'Now set this viewmodel's parents
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Initalise a new instance of the collection container.
    ''' </summary>
    ''' <param name="ParentUpdateableViewModel"></param>
    ''' <param name="ParentContainerViewModel"></param>
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
                   ByVal ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)

        'Now set this viewmodel's parents
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate ParentViewModel is given, the updateable parent also serves as
        ' ParentViewModel.
        If ParentViewModel Is Nothing Then Me.ParentViewModel = ParentUpdateableViewModel Else Me.ParentViewModel = ParentViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

#End Region

#Region " Page Life Cycle "

#End Region

#Region " Properties "

#End Region

#Region " Methods - Add "

    ''' <summary>
    ''' Add a TuitionApplicant_RediarisePupilModel model on the client by adding it to the in memory collection.
    ''' </summary>
    ''' <param name="TuitionApplicant_RediarisePupilModel">The TuitionApplicant_RediarisePupilModel to add to the client</param>
    ''' <returns>TuitionApplicant_RediarisePupilViewModel</returns>
    Public Function Add(ByVal TuitionApplicant_RediarisePupilModel As TuitionApplicant_RediarisePupilModel) As TuitionApplicant_RediarisePupilViewModel
        ' Attaching happens in the constructor, so Add must not add to VmList again. No data
        ' load is awaited here.
        Dim mTuitionApplicant_RediarisePupil = New TuitionApplicant_RediarisePupilViewModel(Me, True) With {.ItemModel = TuitionApplicant_RediarisePupilModel}
        Return mTuitionApplicant_RediarisePupil
    End Function

#End Region

#Region " Methods - Get Items "

    ''' <summary>
    ''' Applicant, academic year and start date go to the proxy as given. Proxy exceptions reach
    ''' the caller, and the reply is returned even on failure.
    ''' </summary>
    Public Async Function GetItemsAsync(ByVal TuitionApplicant As Guid, ByVal AcademicYear As Guid, ByVal StartDate As Date) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_RediarisePupilModel))
        'Setup the collection return object (exception will be thrown by calling function)
        Dim mServerReply = Await New DataProxy.TuitionApplicantProxy(Me.UseMaster, False).RediarisePupilAsync(TuitionApplicant, AcademicYear, StartDate)
        'Populate the list first if required and if successful
        Await LoadListAsync(mServerReply)
        Return mServerReply
    End Function
    ''' <summary>
    ''' A failed reply keeps the current VmList. A successful one replaces it, even with an
    ''' empty ModelList.
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of TuitionApplicant_RediarisePupilModel)) As Task
        'Is the return code successfully
        If ServerReply.Success Then
            'Clear the viewmodel collection.
            Me.VmList.Clear()
            ' Loads are awaited one at a time, so item order matches ModelList.
            For Each mModel In ServerReply.ModelList
                'Create a new view model sink to the collection view model.
                Await New TuitionApplicant_RediarisePupilViewModel(Me, True) With {.ItemModel = mModel}.InitialiseDataloadAsync
            Next
            'Notify the collection list model has changed
            Me.RaisePropertyChanged("vmList")
        End If
        'Always ensure the current record is refreshed, regardless of return code.
        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.ActiveRecord)
    End Function

#End Region

End Class

Public Partial Class TuitionApplicant_RediarisePupilViewModel
    Inherits ListItemBaseViewModel

#Region " Constructor "


#End Region

#Region " Page Life Cycle "

#End Region

#Region " Properties "
    Public ReadOnly Property ParentCollection As TuitionApplicant_RediarisePupilViewModelCollection
        Get
            ' A parent of another collection type throws InvalidCastException; a missing
            ' parent yields Nothing.
            Return DirectCast(ParentListCollection, TuitionApplicant_RediarisePupilViewModelCollection)
        End Get
    End Property
    Public Overloads Property ItemModel() As TuitionApplicant_RediarisePupilModel
        Get
            Return DirectCast(ItemModelBase, TuitionApplicant_RediarisePupilModel)
        End Get
        Set(ByVal value As TuitionApplicant_RediarisePupilModel)
            ItemModelBase = value
        End Set
    End Property

#End Region

#Region " Declarations "

#End Region

#Region " Shared Properties "

    ''' <summary>
    ''' Returns an in-memory object for use of controls in the Form designer
    ''' </summary>
    ''' <value></value>
    ''' <returns>TuitionApplicant_RediarisePupilViewModel</returns>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property TuitionApplicant_RediarisePupilViewModel_DesignMode() As TuitionApplicant_RediarisePupilViewModel
        Get
            ' An empty model is enough for the designer. In design mode the collection passed
            ' here is ignored.
            Dim mTuitionApplicant_RediarisePupil = New TuitionApplicant_RediarisePupilViewModel(New TuitionApplicant_RediarisePupilViewModelCollection(), True)
            Dim mTuitionApplicant_RediarisePupilModel As New TuitionApplicant_RediarisePupilModel
            mTuitionApplicant_RediarisePupil.ItemModelBase = mTuitionApplicant_RediarisePupilModel
            Return mTuitionApplicant_RediarisePupil
        End Get
    End Property

#End Region

End Class
