' Lines of another version moved out of TuitionApplicantViewModel.49.vb (out of the build, see the vbproj)
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModel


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


End Class
