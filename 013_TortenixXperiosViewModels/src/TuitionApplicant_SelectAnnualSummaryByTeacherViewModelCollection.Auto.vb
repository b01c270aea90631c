''' <summary>
''' Wraps the per-teacher annual tuition-applicant summary rows as a list of view models.
''' GetItemsAsync fetches the rows for one teacher and academic year through the tuition applicant
''' proxy. LoadListAsync then rebuilds the list from that reply and moves the current record to the
''' first entry. Both constructors that take parents assign the parent links before running
''' initialisation and toolbar setup, so those calls already see them.
''' </summary>
Public Class TuitionApplicant_SelectAnnualSummaryByTeacherViewModelCollection
    Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of TuitionApplicant_SelectAnnualSummaryByTeacherViewModel)

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel)
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' When ParentViewModel is omitted, the updateable parent is used for it as well;
    ''' IsDependancyViewModel is not assigned in this constructor.
    ''' </summary>
    Public Sub New(ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel,
                   ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel,
                   Optional ParentViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel = Nothing)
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

#End Region 'Constructors

#Region "GetList"

    ''' <summary>
    ''' Builds a view model owned by this collection around an existing model, but does not run its
    ''' data-load initialisation.
    ''' </summary>
    Public Function Add(TuitionApplicant_SelectAnnualSummaryByTeacherModel As Models.TuitionApplicant_SelectAnnualSummaryByTeacherModel) As TuitionApplicant_SelectAnnualSummaryByTeacherViewModel
        Return New Xperios.ViewModels.TuitionApplicant_SelectAnnualSummaryByTeacherViewModel(Me, True) With {.ItemModel = TuitionApplicant_SelectAnnualSummaryByTeacherModel}
    End Function

    Public Async Function GetItemsAsync(TeacherID As System.Guid, AcademicYear As System.Guid) As Task(Of Core.ServerModelListReplyContext(Of Models.TuitionApplicant_SelectAnnualSummaryByTeacherModel))

        Dim ServerReply As Core.ServerModelListReplyContext(Of Models.TuitionApplicant_SelectAnnualSummaryByTeacherModel) = Await New Tortenix.Xperios.DataProxy.TuitionApplicantProxy(Me.UseMaster, False).SelectAnnualSummaryByTeacherAsync(TeacherID, AcademicYear)
        ' The list is loaded before returning, so the caller gets the raw reply with the list
        ' already rebuilt from it.
        Await LoadListAsync(ServerReply)

        Return ServerReply
    End Function

#End Region 'GetList

#Region "LoadList"

    Private Async Function LoadListAsync(ServerReply As Core.ServerModelListReplyContext(Of Models.TuitionApplicant_SelectAnnualSummaryByTeacherModel)) As Task
        ' On a failed reply the existing items are kept, yet the current record is still reset to
        ' the first one below.
        If ServerReply.Success Then
            VmList.Clear()

            For Each ItemModel In ServerReply.ModelList
                ' Items are initialised one after another, each awaited before the next one
                ' starts.
                Await (New TuitionApplicant_SelectAnnualSummaryByTeacherViewModel(Me, True) With {.ItemModel = ItemModel}).InitialiseDataloadAsync()
            Next

            RaisePropertyChanged("vmList")
        End If

        RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.First)

    End Function

#End Region 'LoadList

End Class
