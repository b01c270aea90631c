' Fills this collection with DLAdjustmentModel records fetched through DLAdjustmentProxy, either
' one page at a time or filtered by academic year, academic year term or activity rate. Each
' method awaits the proxy reply, passes it to LoadListAsync and then returns it. The filtered
' methods also load lookups unless this collection is a dependency view model.
Imports Tortenix.Xperios
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Partial Public Class DLAdjustmentViewModelCollection

    ''' <summary>
    ''' Paging follows from Offset: with Offset 0 and Take 50 the list is cleared and refilled,
    ''' while Offset 50 appends the next 50.
    ''' </summary>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        Dim Reply As ServerModelListReplyContext(Of DLAdjustmentModel)
        ' The proxy is disposed before LoadListAsync runs, so loading works only on the reply
        ' already received.
        Using dc As New DLAdjustmentProxy(Me.UseMaster, False)
            Reply = Await dc.GetDLAdjustmentModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
        End Using
        Await LoadListAsync(Reply, Offset = 0)
        ' Unlike the filtered methods, this one returns the reply converted to a plain
        ' ServerReplyContext rather than the typed list reply.
        Return Reply.ToServerReplyContext
    End Function

    Public Async Function GetItemsByAcademicYearAsync(AcademicYear As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLAdjustmentModel))
        Dim Reply As ServerModelListReplyContext(Of DLAdjustmentModel)
        Reply = Await New DLAdjustmentProxy(Me.UseMaster, False).GetDLAdjustmentModelListByAcademicYearAsync(AcademicYear)
        ' ClearList defaults to False, so results are appended to the existing items unless the
        ' caller asks for a clear.
        Await LoadListAsync(Reply, ClearList)
        ' Lookups load only when this collection is not a dependency view model, and their result
        ' is stored in LookupsLoaded.
        If IsDependancyViewModel = False Then
            Dim Item As DLAdjustmentViewModelCollection = Me
            Item.LookupsLoaded = Await MyBase.LoadLookupsAsync
        End If
        Return Reply
    End Function

    Public Async Function GetItemsByAcademicYearTermAsync(AcademicYearTerm As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLAdjustmentModel))
        Dim Reply As ServerModelListReplyContext(Of DLAdjustmentModel)
        Reply = Await New DLAdjustmentProxy(Me.UseMaster, False).GetDLAdjustmentModelListByAcademicYearTermAsync(AcademicYearTerm)
        Await LoadListAsync(Reply, ClearList)
        If IsDependancyViewModel = False Then
            Dim Item As DLAdjustmentViewModelCollection = Me
            Item.LookupsLoaded = Await MyBase.LoadLookupsAsync
        End If
        Return Reply
    End Function

    ''' <summary>
    ''' Same fetch, load and lookup steps as the academic year filter, keyed by activity rate.
    ''' </summary>
    Public Async Function GetItemsByActivityRateAsync(ActivityRate As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLAdjustmentModel))
        Dim Reply As ServerModelListReplyContext(Of DLAdjustmentModel)
        Reply = Await New DLAdjustmentProxy(Me.UseMaster, False).GetDLAdjustmentModelListByActivityRateAsync(ActivityRate)
        Await LoadListAsync(Reply, ClearList)
        If IsDependancyViewModel = False Then
            Dim Item As DLAdjustmentViewModelCollection = Me
            Item.LookupsLoaded = Await MyBase.LoadLookupsAsync
        End If
        Return Reply
    End Function

End Class
