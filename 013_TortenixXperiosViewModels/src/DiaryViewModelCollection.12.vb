' Fills this diary view-model collection from the server, filtered by one of four keys: teacher
' ID, teacher contract, tuition applicant or venue room. Each method asks a new DiaryProxy for the
' matching DiaryModel list and passes the reply to LoadListAsync. It then loads lookups unless the
' collection is a dependency view model, and returns the reply. The four methods differ only in
' which proxy call they make.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DiaryViewModelCollection
    Inherits ListBaseViewModelCollection(Of DiaryViewModel)

#Region "Overrides"

#Region "GetItems"
    ''' <summary>
    ''' ClearList goes straight to LoadListAsync and defaults to False.
    ''' </summary>
    Public Overloads Async Function GetItemsByTeacherIDAsync(ByVal TeacherID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DiaryModel))

        ' A new proxy is built for each call, using this collection's UseMaster setting.
        Dim reply = Await New DiaryProxy(Me.UseMaster, False).GetDiaryModelListByTeacherIDAsync(TeacherID)
        Await Me.LoadListAsync(reply, ClearList)
        ' Lookups load only after the list, and only when this collection isn't a dependency;
        ' their result is stored in LookupsLoaded.
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        ' The caller gets the same reply that LoadListAsync consumed.
        Return reply

    End Function

    Public Overloads Async Function GetItemsByTeacherContractAsync(ByVal TeacherContract As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DiaryModel))

        Dim reply = Await New DiaryProxy(Me.UseMaster, False).GetDiaryModelListByTeacherContractAsync(TeacherContract)
        Await Me.LoadListAsync(reply, ClearList)
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return reply

    End Function

    Public Overloads Async Function GetItemsByTuitionApplicantAsync(ByVal TuitionApplicant As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DiaryModel))

        Dim reply = Await New DiaryProxy(Me.UseMaster, False).GetDiaryModelListByTuitionApplicantAsync(TuitionApplicant)
        Await Me.LoadListAsync(reply, ClearList)
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return reply

    End Function
    ''' <summary>
    ''' Same steps as above, keyed by venue room.
    ''' </summary>
    Public Overloads Async Function GetItemsByVenueRoomAsync(ByVal VenueRoom As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DiaryModel))

        Dim reply = Await New DiaryProxy(Me.UseMaster, False).GetDiaryModelListByVenueRoomAsync(VenueRoom)
        Await Me.LoadListAsync(reply, ClearList)
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return reply

    End Function
#End Region

#End Region

End Class
