Imports Azure.Storage.Blobs
Imports DocumentFormat.OpenXml.Spreadsheet
Imports HtmlAgilityPack
Imports Microsoft.Data.SqlClient
Imports Tortenix.Xperios.ClientProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Interfaces
Imports Tortenix.Xperios.Models

Partial Public Class ReportPupilViewModelCollection


#Region "Methods"

    ''' <summary>
    ''' Load the ViewModelCollection of the entity from the database based on the given StudyMember.
    ''' </summary>
    ''' <param name="StudyMember">The StudyMember to match the ReportPupil records with.</param>
    ''' <param name="ClearList">Boolean that indicates if the list should be cleared first.</param>
    ''' <returns>The ServerReplyContext received from the proxied action.</returns>
    Public Async Function GetLookupByStudyMemberAsync(ByVal StudyMember As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' When ClearList is True the list is emptied before the proxy call, so a failed lookup
        ' leaves the collection empty rather than holding the previous entries.
        If ClearList Then Me.VmList.Clear()

        ' The Using block disposes the proxy on every exit, including the early return on failure.
        Using DataProxy As New DataProxy.ReportPupilProxy(UseMaster, False)

            Dim RetVal As ServerLKModelListReplyContext(Of LKReportPupilModel) = Await DataProxy.ReportPupilLookupByStudyMemberAsync(StudyMember)
            ' On failure the proxy reply is converted and returned before any ViewModel is
            ' created; nothing from this call is added.
            If Not RetVal.Success Then Return RetVal.ToServerReplyContext

            ' Each model is wrapped in a new ReportPupilViewModel; when ClearList is False,
            ' entries whose ID matches the model's TuitionApplicant are skipped so existing ones
            ' are kept.
            For Each M As LKReportPupilModel In RetVal.ModelList

                'If exists, skip
                If Not ClearList AndAlso (From Vm In Me.VmList Where Vm.ID = M.TuitionApplicant).Any Then Continue For

                'Create ViewModel
                Await New ReportPupilViewModel(
                Me, True, Nothing, New LKReportPupilViewModel With {
                    .LKReportPupilModel = M}, False).InitialiseDataloadAsync()
            Next

            ' A new ServerReplyContext is returned here instead of the proxy reply.
            Return New ServerReplyContext

        End Using

    End Function
    ''' <summary>
    ''' Load the ViewModelCollection of the entity from the database based on the given ReportTeacherID.
    ''' </summary>
    ''' <param name="ReportTeacherID">The ReportTeacherID to match the ReportPupil records with.</param>
    ''' <param name="ClearList">Boolean that indicates if the list should be cleared first.</param>
    ''' <returns>The ServerReplyContext received from the proxied action.</returns>
    Public Async Function GetLookupByReportTeacherIDAsync(ByVal ReportTeacherID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' Same clear-then-load order as GetLookupByStudyMemberAsync; a failed lookup still leaves
        ' the list cleared.
        If ClearList Then Me.VmList.Clear()

        Using DataProxy As New DataProxy.ReportPupilProxy(UseMaster, False)

            Dim RetVal As ServerLKModelListReplyContext(Of LKReportPupilModel) = Await DataProxy.ReportPupilLookupByReportTeacherIDAsync(ReportTeacherID)
            If Not RetVal.Success Then Return RetVal.ToServerReplyContext

            For Each M As LKReportPupilModel In RetVal.ModelList

                'If exists, skip
                If Not ClearList AndAlso (From Vm In Me.VmList Where Vm.ID = M.TuitionApplicant).Any Then Continue For

                'Create ViewModel
                Await New ReportPupilViewModel(
                Me, True, Nothing, New LKReportPupilViewModel With {
                    .LKReportPupilModel = M}, False).InitialiseDataloadAsync()
            Next

            Return New ServerReplyContext

        End Using

    End Function
    ''' <summary>
    ''' Load the ViewModelCollection of the entity from the database based on the given TuitionApplicant.
    ''' </summary>
    ''' <param name="TuitionApplicant">The TuitionApplicant to match the ReportPupil records with.</param>
    ''' <param name="ClearList">Boolean that indicates if the list should be cleared first.</param>
    ''' <returns>The ServerReplyContext received from the proxied action.</returns>
    Public Async Function GetLookupByTuitionApplicantAsync(ByVal TuitionApplicant As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' Same clear-then-load order as the other lookups; a failed lookup still leaves the list
        ' cleared.
        If ClearList Then Me.VmList.Clear()

        Using DataProxy As New DataProxy.ReportPupilProxy(UseMaster, False)

            Dim RetVal As ServerLKModelListReplyContext(Of LKReportPupilModel) = Await DataProxy.ReportPupilLookupByTuitionApplicantAsync(TuitionApplicant)
            If Not RetVal.Success Then Return RetVal.ToServerReplyContext

            For Each M As LKReportPupilModel In RetVal.ModelList

                'If exists, skip
                If Not ClearList AndAlso (From Vm In Me.VmList Where Vm.ID = M.TuitionApplicant).Any Then Continue For

                'Create ViewModel
                Await New ReportPupilViewModel(
                Me, True, Nothing, New LKReportPupilViewModel With {
                    .LKReportPupilModel = M}, False).InitialiseDataloadAsync()
            Next

            Return New ServerReplyContext

        End Using

    End Function

    ''' <summary>
    ''' Get the ReportPupilViewModel by the given primary key.
    ''' </summary>
    ''' <param name="ID">The primary key of the ReportPupilViewModelCollection object to retrieve.</param>
    ''' <returns>The ServerReplyContext received from the proxied action.</returns>
    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)

        'Call GetReportPupil for the given ID
        Dim RetVal As ServerModelReplyContext(Of ReportPupilModel) = Await New DataProxy.ReportPupilProxy(UseMaster, False).GetReportPupilModelAsync(ID)

        ' The list is replaced only when the call succeeds and returns a model; on failure or a
        ' missing item the current entries stay untouched.
        If RetVal.Success AndAlso RetVal.Model IsNot Nothing Then
            'Unless greedy mode, always purge the VmList to avoid redundancy
            VmList.Clear()
            'Fill result in ViewModel
            Await New ReportPupilViewModel(Me, True, RetVal.Model, Nothing, False).InitialiseDataloadAsync

            'Load the lookups if this is not a dependant ViewModel
            If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()

            'Notify the freshly loaded list
            RaisePropertyChanged("VmList")
            ' Both properties are raised so views bound to either the full or the filtered list
            ' refresh.
            RaisePropertyChanged("VmFilteredList")
        End If

        ' The proxy reply is returned as is, so a successful call with no model reports success
        ' while the list is unchanged.
        Return RetVal
    End Function

#End Region



End Class
