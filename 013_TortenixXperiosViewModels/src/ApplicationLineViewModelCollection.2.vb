' Four query methods fill this collection with application lines filtered by one Guid key: exam
' centre, exam board grade, exam session time slot or gender. Each builds a fresh
' ApplicationLineProxy with the collection's UseMaster setting and awaits the server list. It
' hands the reply to LoadListAsync with True, and only then, when the collection is not a
' dependency view model, awaits LoadLookupsAsync and stores its result in LookupsLoaded. The same
' reply context goes back to the caller, so it can inspect the server reply after the collection
' is loaded.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModelCollection


    ''' <summary>
    ''' The dependants mask is passed through unchanged, so its default of 0 reaches the proxy as
    ''' is.
    ''' </summary>
    Public Async Function GetItemsByExamCentreAsync(ExamCentre As Guid,
                                                   Optional IncludeApplicationLineDependantsMask As Int32 = 0) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
        Dim _result = Await New ApplicationLineProxy(UseMaster:=Me.UseMaster).GetApplicationLineModelListByExamCentreAsync(ExamCentre:=ExamCentre, IncludeApplicationLineDependantsMask)
        ' This is awaited before the lookup step, so lookups load only after the list is in the
        ' collection.
        Await Me.LoadListAsync(_result, True)
        ' A dependency view model skips lookup loading and leaves LookupsLoaded as it was.
        If Not (Me.IsDependancyViewModel) Then

            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If
        Return _result
    End Function
    Public Async Function GetItemsByExamBoardGradeAsync(ExamBoardGrade As Guid,
                                                   Optional IncludeApplicationLineDependantsMask As Int32 = 0) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
        Dim _result = Await New ApplicationLineProxy(UseMaster:=Me.UseMaster).GetApplicationLineModelListByExamBoardGradeAsync(ExamBoardGrade:=ExamBoardGrade, IncludeApplicationLineDependantsMask)
        Await Me.LoadListAsync(_result, True)
        If Not (Me.IsDependancyViewModel) Then

            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If
        Return _result
    End Function
    Public Async Function GetItemsByExamSessionTimeSlotAsync(ExamSessionTimeSlot As Guid,
                                                   Optional IncludeApplicationLineDependantsMask As Int32 = 0) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
        Dim _result = Await New ApplicationLineProxy(UseMaster:=Me.UseMaster).GetApplicationLineModelListByExamSessionTimeSlotAsync(ExamSessionTimeSlot:=ExamSessionTimeSlot, IncludeApplicationLineDependantsMask)
        Await Me.LoadListAsync(_result, True)
        If Not (Me.IsDependancyViewModel) Then

            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If
        Return _result
    End Function
    Public Async Function GetItemsByGenderAsync(Gender As Guid,
                                                   Optional IncludeApplicationLineDependantsMask As Int32 = 0) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
        Dim _result = Await New ApplicationLineProxy(UseMaster:=Me.UseMaster).GetApplicationLineModelListByGenderAsync(Gender:=Gender, IncludeApplicationLineDependantsMask)
        Await Me.LoadListAsync(_result, True)
        If Not (Me.IsDependancyViewModel) Then

            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If
        Return _result
    End Function

End Class
