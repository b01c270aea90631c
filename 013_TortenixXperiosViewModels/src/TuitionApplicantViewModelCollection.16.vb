' Fetches tuition applicant lists filtered by one key or by a pupil-and-status pair, each time
' through a new TuitionApplicantProxy built from UseMaster and False. Every method awaits the
' fetch and hands the reply to LoadListAsync with the caller's ClearList flag. Then, unless
' IsDependancyViewModel is set, it awaits LoadLookupsAsync and stores the result in LookupsLoaded.
' The list is always loaded before the lookups, and the reply is returned so callers can inspect
' it.
Option Strict On
Option Explicit On
Option Infer Off

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModelCollection

    Public Async Function GetItemsByTransferedFromAsync(ByVal TransferedFrom As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        Dim lvSource As ServerModelListReplyContext(Of TuitionApplicantModel) = Await (New TuitionApplicantProxy(Me.UseMaster, False)).GetTuitionApplicantModelListByTransferedFromAsync(TransferedFrom)

        Await Me.LoadListAsync(lvSource, ClearList)

        ' Lookups are skipped for a dependency view model, which leaves LookupsLoaded unchanged in
        ' that case.
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        ' The same reply object given to LoadListAsync is returned, not a copy made here.
        Return lvSource
    End Function

    Public Async Function GetItemsByVATCodeAsync(ByVal VATCode As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        Dim lvSource As ServerModelListReplyContext(Of TuitionApplicantModel) = Await (New TuitionApplicantProxy(Me.UseMaster, False)).GetTuitionApplicantModelListByVATCodeAsync(VATCode)

        Await Me.LoadListAsync(lvSource, ClearList)

        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return lvSource
    End Function

    ''' <summary>
    ''' Status is passed as given, with no check for an empty string or Nothing before the proxy
    ''' call.
    ''' </summary>
    Public Async Function GetItemsByStatusAsync(ByVal Status As String, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        Dim lvSource As ServerModelListReplyContext(Of TuitionApplicantModel) = Await (New TuitionApplicantProxy(Me.UseMaster, False)).GetTuitionApplicantModelListByStatusAsync(Status)

        Await Me.LoadListAsync(lvSource, ClearList)

        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return lvSource
    End Function

    ''' <summary>
    ''' PupilID is nullable and is forwarded as is, even when it has no value.
    ''' </summary>
    Public Async Function GetItemsByPupilIDStatusAsync(ByVal PupilID As Guid?, ByVal Status As String, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        Dim lvSource As ServerModelListReplyContext(Of TuitionApplicantModel) = Await (New TuitionApplicantProxy(Me.UseMaster, False)).GetTuitionApplicantModelListByPupilIDStatusAsync(PupilID, Status)

        Await Me.LoadListAsync(lvSource, ClearList)

        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return lvSource
    End Function

End Class
