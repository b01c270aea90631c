Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModel

#Region "Constructors"

    Public Sub New()
    End Sub

#End Region

#Region "LK Views"

    ''' <summary>
    ''' Each lookup type is offered twice: the full collection by type, and a separate
    ''' collection view from the base class. Keep both members of a pair in step when adding or
    ''' renaming a lookup.
    ''' </summary>
    Public ReadOnly Property LKTeacherViewModelCollection As BaseViewModelCollection(Of LKTeacherViewModel)
        Get
            Return GetLKViewModelCollectionByType(Of LKTeacherViewModel)()
        End Get
    End Property

    Public ReadOnly Property LKTeacherViewModelCollectionView As BaseViewModelCollection(Of LKTeacherViewModel)
        Get
            Return GetLKViewModelCollectionView(Of LKTeacherViewModel)()
        End Get
    End Property


    Public ReadOnly Property LKVenueViewModelCollection As BaseViewModelCollection(Of LKVenueViewModel)
        Get
            Return GetLKViewModelCollectionByType(Of LKVenueViewModel)()
        End Get
    End Property

    Public ReadOnly Property LKVenueViewModelCollectionView As BaseViewModelCollection(Of LKVenueViewModel)
        Get
            Return GetLKViewModelCollectionView(Of LKVenueViewModel)()
        End Get
    End Property


    Public ReadOnly Property LKTermViewModelCollectionView As BaseViewModelCollection(Of LKTermViewModel)
        Get
            Return GetLKViewModelCollectionView(Of LKTermViewModel)()
        End Get
    End Property

    Public ReadOnly Property LKTermViewModelCollection As BaseViewModelCollection(Of LKTermViewModel)
        Get
            Return GetLKViewModelCollectionByType(Of LKTermViewModel)()
        End Get
    End Property


    Public ReadOnly Property LKDateListViewModelCollection As BaseViewModelCollection(Of LKDateListViewModel)
        Get
            Return GetLKViewModelCollectionByType(Of LKDateListViewModel)()
        End Get
    End Property

    Public ReadOnly Property LKDateListViewModelCollectionView As BaseViewModelCollection(Of LKDateListViewModel)
        Get
            Return GetLKViewModelCollectionView(Of LKDateListViewModel)()
        End Get
    End Property


    Public ReadOnly Property LKDayTimeViewModelCollectionView As BaseViewModelCollection(Of LKDayTimeViewModel)
        Get
            Return GetLKViewModelCollectionView(Of LKDayTimeViewModel)()
        End Get
    End Property

    Public ReadOnly Property LKDayTimeViewModelCollection As BaseViewModelCollection(Of LKDayTimeViewModel)
        Get
            Return GetLKViewModelCollectionByType(Of LKDayTimeViewModel)()
        End Get
    End Property


    Public ReadOnly Property LKDisciplineViewModelCollectionView As BaseViewModelCollection(Of LKDisciplineViewModel)
        Get
            Return GetLKViewModelCollectionView(Of LKDisciplineViewModel)()
        End Get
    End Property

    Public ReadOnly Property LKDisciplineViewModelCollection As BaseViewModelCollection(Of LKDisciplineViewModel)
        Get
            Return GetLKViewModelCollectionByType(Of LKDisciplineViewModel)()
        End Get
    End Property


    Public ReadOnly Property LKServiceTypeViewModelCollectionView As BaseViewModelCollection(Of LKServiceTypeViewModel)
        Get
            Return GetLKViewModelCollectionView(Of LKServiceTypeViewModel)()
        End Get
    End Property

    Public ReadOnly Property LKServiceTypeViewModelCollection As BaseViewModelCollection(Of LKServiceTypeViewModel)
        Get
            Return GetLKViewModelCollectionByType(Of LKServiceTypeViewModel)()
        End Get
    End Property


    Public ReadOnly Property LKTeacherInstrumentViewModelCollectionView As BaseViewModelCollection(Of LKTeacherInstrumentViewModel)
        Get
            Return GetLKViewModelCollectionView(Of LKTeacherInstrumentViewModel)()
        End Get
    End Property

    Public ReadOnly Property LKTeacherInstrumentViewModelCollection As BaseViewModelCollection(Of LKTeacherInstrumentViewModel)
        Get
            Return GetLKViewModelCollectionByType(Of LKTeacherInstrumentViewModel)()
        End Get
    End Property


    Public ReadOnly Property LKActivityPlanInstrumentViewModelCollectionView As BaseViewModelCollection(Of LKActivityPlanInstrumentViewModel)
        Get
            Return GetLKViewModelCollectionView(Of LKActivityPlanInstrumentViewModel)()
        End Get
    End Property

    Public ReadOnly Property LKActivityPlanInstrumentViewModelCollection As BaseViewModelCollection(Of LKActivityPlanInstrumentViewModel)
        Get
            Return GetLKViewModelCollectionByType(Of LKActivityPlanInstrumentViewModel)()
        End Get
    End Property

#End Region

#Region "Hire"

    ''' <summary>
    ''' Loads this item first, then its hire record. The hire reply replaces the first reply, so
    ''' the caller never sees a failure of this item's own load when a hire record exists.
    ''' </summary>
    Private Async Function GetHireRecordAsync() As Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext = Await EnsureItemLoadedAsync()
        If HireViewModel IsNot Nothing Then
            reply = Await HireViewModel.EnsureItemLoadedAsync()
            ' A failed hire load shows its own error box and then returns a successful reply.
            ' Callers cannot tell this apart from a good load and should not show the error
            ' again.
            If Not reply.Success Then
                BaseViewModel.DisplayErrorMessage("Get Hire Record", reply.ErrorContext, False, Nothing)
                Return New CommandReplyContext(True)
            End If
        End If
        Return reply
    End Function

    ''' <summary>
    ''' Hire records are saved with every pending state action before the base update runs. If
    ''' that save fails, its reply is returned and the base update is skipped, so the applicant
    ''' is not saved either.
    ''' </summary>
    Public Overrides Async Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        If HireViewModelCollection IsNot Nothing Then
            Dim reply As ServerReplyContext = Await HireViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.All)
            If Not reply.Success Then
                Return reply
            End If
        End If
        Return Await MyBase.BeforeUpdateUserCodeAsync()
    End Function

#End Region

#Region "School"

    ''' <summary>
    ''' Looks the school up by VenueContactID and keeps only the first match. An empty or failed
    ''' reply leaves any earlier school model in place and raises no change notices.
    ''' </summary>
    Private Async Function LoadLKSchoolModelAsync() As Task
        Using schoolProxy As New SchoolProxy()
            Dim reply As ServerLKModelListReplyContext(Of LKSchoolModel) = Await schoolProxy.SchoolLookupBySchoolIDAsync(VenueContactID)
            If reply.Success AndAlso reply.ModelList.Count > 0 Then
                m_LKSchoolModel = reply.ModelList(0)
                ' Raised by name for the school and for both funding members, so bindings to
                ' them re-read after the model is replaced.
                RaisePropertyChanged("LKSchoolModel")
                RaisePropertyChanged("FundingDsc")
                RaisePropertyChanged("Funding_Visible")
            End If
        End Using
    End Function

#End Region

End Class
