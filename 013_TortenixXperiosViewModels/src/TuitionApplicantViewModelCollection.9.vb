' Fills the applicant view-model collection from the tuition applicant proxy in one of three ways:
' by one of two lookups, by a single record ID, or by a paged full list. Each lookup method can
' clear VmList first, fetches lightweight LK models and builds one TuitionApplicantViewModel per
' model, with this collection as its parent. The item fetch builds a view model from a full model,
' while the paged fetch hands the whole reply to LoadListAsync. Every proxy is opened with the
' collection's UseMaster setting.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModelCollection

    Public Async Function GetLookupByPupilIDStatusAsync(ByVal PupilID As Guid, ByVal Status As String, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' Clearing happens before the server call, so a failed lookup with ClearList left True
        ' ends with an empty list; pass False to keep existing entries.
        If ClearList Then
            Me.VmList.Clear()
        End If

        Using Proxy As New TuitionApplicantProxy(Me.UseMaster, False)

            Dim ModelReplyContext As ServerLKModelListReplyContext(Of LKTuitionApplicantModel)
            ModelReplyContext = Await Proxy.TuitionApplicantLookupByPupilIDStatusAsync(PupilID, Status)
            ' On failure no view models are built, and the failure is returned converted to the
            ' plain reply type.
            If Not ModelReplyContext.Success Then
                Return ModelReplyContext.ToServerReplyContext
            End If

            For Each DataModel As LKTuitionApplicantModel In ModelReplyContext.ModelList
                ' Each view model's data load is awaited before the next is created, so models
                ' initialise one at a time in server order.
                Await (New TuitionApplicantViewModel(Me, True, Nothing, New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = DataModel}, False)).InitialiseDataloadAsync()
            Next
        End Using

        Return New ServerReplyContext

    End Function

    Public Async Function GetLookupByActivityPlanAcademicYearAsync(ByVal ActivityPlan As Guid, ByVal AcademicYear As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then
            Me.VmList.Clear()
        End If

        Using Proxy As New TuitionApplicantProxy(Me.UseMaster, False)

            Dim ModelReplyContext As ServerLKModelListReplyContext(Of LKTuitionApplicantModel)
            ModelReplyContext = Await Proxy.TuitionApplicantLookupByActivityPlanAcademicYearAsync(ActivityPlan, AcademicYear)
            If Not ModelReplyContext.Success Then
                Return ModelReplyContext.ToServerReplyContext
            End If

            For Each DataModel As LKTuitionApplicantModel In ModelReplyContext.ModelList
                Await (New TuitionApplicantViewModel(Me, True, Nothing, New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = DataModel}, False)).InitialiseDataloadAsync()
            Next
        End Using

        Return New ServerReplyContext

    End Function

    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)

        Dim ModelServerReplyContext As ServerModelReplyContext(Of TuitionApplicantModel)
        ModelServerReplyContext = Await (New TuitionApplicantProxy(Me.UseMaster, False)).GetTuitionApplicantModelAsync(ID)
        ' A failed reply or a missing model leaves VmList untouched, and the reply is still
        ' returned.
        If ModelServerReplyContext.Success AndAlso ModelServerReplyContext.Model IsNot Nothing Then

            Me.VmList.Clear()
            Await (New TuitionApplicantViewModel(Me, True, ModelServerReplyContext.Model, Nothing, False)).InitialiseDataloadAsync()

            ' Lookups load only when this collection is not a dependency view model, and
            ' LookupsLoaded records their result.
            If Not Me.IsDependancyViewModel Then
                Me.LookupsLoaded = Await Me.LoadLookupsAsync()
            End If

            RaisePropertyChanged(NameOf(VmList))
            RaisePropertyChanged(NameOf(VmFilteredList))

        End If

        Return ModelServerReplyContext

    End Function

    Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)

        Using Proxy As New TuitionApplicantProxy(Me.UseMaster, False)

            Dim ModelListReplyContext As ServerModelListReplyContext(Of TuitionApplicantModel)
            ModelListReplyContext = Await Proxy.GetTuitionApplicantModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            ' Offset = 0 marks the first page, so offset 0 with take 50 passes True and offset 50
            ' passes False.
            Await LoadListAsync(ModelListReplyContext, Offset = 0)

            ' The reply is converted and returned after loading, whether it succeeded or not.
            Return ModelListReplyContext.ToServerReplyContext

        End Using

    End Function

End Class
