' Fetches exam session applicant lists from a proxy, filtered by one Guid key (additional
' information form, pupil, remission or subject), and loads them into this collection. All four
' methods follow the same order: build a new proxy with UseMaster, await the filtered list, then
' await LoadListAsync with the reply and ClearList. Only when IsDependancyViewModel is False do
' they then await LoadLookupsAsync and store its result in LookupsLoaded. The caller gets back the
' same reply context the collection was filled from.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionApplicantViewModelCollection

    ''' <summary>
    ''' ClearList defaults to False and is passed unchanged to LoadListAsync. The list load is
    ''' awaited in full before lookups start, so lookups always load after the list.
    ''' </summary>
    Public Async Function GetItemsByAdditionalInformationFormAsync(ByVal AdditionalInformationForm As Guid,
                                                                   Optional ByVal ClearList As Boolean = False) _
    As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))

        Dim SLRC As ServerModelListReplyContext(Of ExamSessionApplicantModel)

        ' A new proxy is created on every call rather than kept on the collection, and its second
        ' constructor argument is always False.
        SLRC = Await New ExamSessionApplicantProxy(Me.UseMaster, False).GetExamSessionApplicantModelListByAdditionalInformationFormAsync(AdditionalInformationForm)

        Await Me.LoadListAsync(SLRC, ClearList)

        If Me.IsDependancyViewModel = False Then

            ' Skipped for a dependency view model, which leaves LookupsLoaded as it was.
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()

        End If
        Return SLRC

    End Function
    Public Async Function GetItemsByPupilIDAsync(ByVal PupilID As Guid,
                                                 Optional ByVal ClearList As Boolean = False) _
    As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))

        Dim SLRC As ServerModelListReplyContext(Of ExamSessionApplicantModel)

        SLRC = Await New ExamSessionApplicantProxy(Me.UseMaster, False).GetExamSessionApplicantModelListByPupilIDAsync(PupilID)

        Await Me.LoadListAsync(SLRC, ClearList)

        If Me.IsDependancyViewModel = False Then

            Me.LookupsLoaded = Await Me.LoadLookupsAsync()

        End If
        Return SLRC

    End Function
    Public Async Function GetItemsByRemissionAsync(ByVal Remission As Guid,
                                                   Optional ByVal ClearList As Boolean = False) _
    As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))

        Dim SLRC As ServerModelListReplyContext(Of ExamSessionApplicantModel)

        SLRC = Await New ExamSessionApplicantProxy(Me.UseMaster, False).GetExamSessionApplicantModelListByRemissionAsync(Remission)

        Await Me.LoadListAsync(SLRC, ClearList)

        If Me.IsDependancyViewModel = False Then

            Me.LookupsLoaded = Await Me.LoadLookupsAsync()

        End If
        Return SLRC

    End Function
    Public Async Function GetItemsBySubjectAsync(ByVal Subject As Guid,
                                                 Optional ByVal ClearList As Boolean = False) _
    As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))

        Dim SLRC As ServerModelListReplyContext(Of ExamSessionApplicantModel)

        ' Same flow as the methods above; only the proxy query differs.
        SLRC = Await New ExamSessionApplicantProxy(Me.UseMaster, False).GetExamSessionApplicantModelListBySubjectAsync(Subject)

        Await Me.LoadListAsync(SLRC, ClearList)

        If Me.IsDependancyViewModel = False Then

            Me.LookupsLoaded = Await Me.LoadLookupsAsync()

        End If
        Return SLRC

    End Function

End Class
