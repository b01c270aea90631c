''' <summary>
''' Fetches and holds report-pupil rows for one tuition applicant and report period as a list of
''' child view models. Each constructor records its parent links, then initialises the view model
''' and defines its menu toolbar. GetItemsAsync queries the report pupil proxy and hands the reply
''' to LoadListAsync, which clears the list and creates and initialises a child view model for each
''' returned model, with this collection as its owner.
''' </summary>
Public Class ReportPupil_SelectByTuitionApplicantViewModelCollection
    Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of ReportPupil_SelectByTuitionApplicantViewModel)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' This overload has only a container, so the updateable and plain parent links are set to
    ''' Nothing and it is flagged as not a dependency view model.
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel)
        MyBase.new()
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False

        Me.ParentContainerViewModel = ParentContainerViewModel

        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub

    Public Sub New(
                 ByVal ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel,
                 ByVal ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel,
                 Optional ByVal ParentViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel = Nothing)
        MyBase.new()
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' With no separate parent passed, the updateable parent also serves as the parent view
        ' model.
        If (ParentViewModel Is Nothing) Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel

        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub

    ' Should be overidden for ViewModelCollections that use locking.
    Public Overloads Function Add(ByVal ReportPupil_SelectByTuitionApplicantModel As Tortenix.Xperios.Models.ReportPupil_SelectByTuitionApplicantModel) As ReportPupil_SelectByTuitionApplicantViewModel
        ' Unlike LoadListAsync, Add does not call InitialiseDataloadAsync on the new child and
        ' does not touch VmList here; it only returns the child.
        Dim NewViewModel As ReportPupil_SelectByTuitionApplicantViewModel = New ReportPupil_SelectByTuitionApplicantViewModel(Me, True) With {
           .ItemModel = ReportPupil_SelectByTuitionApplicantModel
        }
        Return NewViewModel
    End Function

    Public Overloads Async Function GetItemsAsync(
                    ByVal TuitionApplicant As System.Guid,
                    ByVal ReportPeriod As System.Guid
                    ) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.ReportPupil_SelectByTuitionApplicantModel))
        Dim DP As Tortenix.Xperios.DataProxy.ReportPupilProxy = New Tortenix.Xperios.DataProxy.ReportPupilProxy(UseMaster, False)
        ' The whole reply is returned after loading, so the caller can check Success even when the
        ' list was left as it was.
        Dim Result As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.ReportPupil_SelectByTuitionApplicantModel) = Await DP.SelectByTuitionApplicantAsync(TuitionApplicant, ReportPeriod)
        Await LoadListAsync(Result)
        Return Result
    End Function

    Private Overloads Async Function LoadListAsync(
                    ByVal ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.ReportPupil_SelectByTuitionApplicantModel)
                    ) As Task
        ' ***********************************************
        ' COLLECTIONS OF VIEW MODELS SHOULD NORMALLY NOT BE UPDATEABLE
        ' AS ALL THE UPDATES ARE MADE VIA THEIR PARENT VIEW MODEL
        ' ***********************************************
        If (ServerReply.Success = True) Then
            ' The list is cleared only when the reply succeeded, so a failed call keeps the rows
            ' already shown.
            VmList.Clear()
            For Each T As Tortenix.Xperios.Models.ReportPupil_SelectByTuitionApplicantModel In ServerReply.ModelList
                Dim NewViewModel As ReportPupil_SelectByTuitionApplicantViewModel = New ReportPupil_SelectByTuitionApplicantViewModel(Me, True) With {
                   .ItemModel = T
                }
                ' Children are initialised one after another; an exception here stops the
                ' remaining rows and skips the refresh below.
                Await NewViewModel.InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("vmList")
        End If
        ' This runs for failed replies too, moving the current record to the first entry of
        ' whatever list remains.
        RefreshCollectionList(Tortenix.Xperios.Core.DataEnums.SetCurrentRecordEnum.First)
    End Function

End Class
