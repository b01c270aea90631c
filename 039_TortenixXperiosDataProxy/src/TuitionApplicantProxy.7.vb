' Each method turns its arguments into a query string of name=value pairs, pairs it with a
' relative route under TuitionApplicant, and passes both to the GetModelAsync or GetModelListAsync
' inherited from TortenixBaseProxy, returning that reply unchanged. The methods keep no state of
' their own, so they can be called in any order.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Partial Public Class TuitionApplicantProxy
    Inherits TortenixBaseProxy


    Public Async Function GetActiveTermsAsync(TuitionApplicant As Guid, AcademicYearTerm As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_GetActiveTermsModel))
        ' A Guid interpolates in its hyphenated hexadecimal form, which needs no URL escaping, so
        ' the pairs are joined without encoding.
        Dim x As String = $"TuitionApplicant={TuitionApplicant}&AcademicYearTerm={AcademicYearTerm}"

        Dim uri As String = "TuitionApplicant/GetActiveTerms"

        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronization context.
        Return Await Me.GetModelListAsync(Of TuitionApplicant_GetActiveTermsModel)(uri, x).ConfigureAwait(False)
    End Function

    Public Async Function GetTuitionApplicantModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        ' Booleans interpolate as True or False, so calling with all defaults yields
        ' IncludeArchive=False&Offset=0&Take=10000.
        Dim x As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

        Dim uri As String = "TuitionApplicant/GetTuitionApplicantModelList"

        Return Await Me.GetModelListAsync(Of TuitionApplicantModel)(uri, x).ConfigureAwait(False)
    End Function

    Public Async Function GetTuitionApplicantModelAsync(TuitionApplicant As Guid) As Task(Of ServerModelReplyContext(Of TuitionApplicantModel))
        Dim x As String = $"TuitionApplicant={TuitionApplicant}"

        ' The single-model lookup uses the bare TuitionApplicant route with no action segment,
        ' unlike the list routes.
        Dim uri As String = "TuitionApplicant"

        Return Await Me.GetModelAsync(Of TuitionApplicantModel)(uri, x).ConfigureAwait(False)
    End Function

    Public Async Function GetTuitionApplicantModelListByAcademicYearAsync(AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        Dim x As String = $"AcademicYear={AcademicYear}"

        Dim uri As String = "TuitionApplicant/GetTuitionApplicantModelListByAcademicYear"

        Return Await Me.GetModelListAsync(Of TuitionApplicantModel)(uri, x).ConfigureAwait(False)
    End Function

    Public Async Function GetTuitionApplicantModelListByActivityAsync(Activity As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        Dim x As String = $"Activity={Activity}"

        Dim uri As String = "TuitionApplicant/GetTuitionApplicantModelListByActivity"

        Return Await Me.GetModelListAsync(Of TuitionApplicantModel)(uri, x).ConfigureAwait(False)
    End Function

    Public Async Function GetTuitionApplicantModelListByActivityPlanAsync(ActivityPlan As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        ' As with the AcademicYear and Activity lookups, the query key repeats the parameter name
        ' exactly.
        Dim x As String = $"ActivityPlan={ActivityPlan}"

        Dim uri As String = "TuitionApplicant/GetTuitionApplicantModelListByActivityPlan"

        Return Await Me.GetModelListAsync(Of TuitionApplicantModel)(uri, x).ConfigureAwait(False)
    End Function

End Class
