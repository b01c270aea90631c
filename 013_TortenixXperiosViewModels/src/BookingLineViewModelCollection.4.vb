Imports Microsoft.CodeAnalysis
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.ClientProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ModelsTools
Imports Tortenix.Xperios.ViewModels.BookingLineViewModel
Imports VelneNor.GoogleApi.Services

Partial Public Class BookingLineViewModelCollection
    Inherits ListBaseViewModelCollection(Of BookingLineViewModel)

#Region " Relation GetItemsBy "

#Region " Bursary1 "

    ''' <summary>
    ''' Gets a List of Booking Line Models from the business layer, filtered by 
    ''' the first bursary, optionally clearing the ViewModelList before adding new ViewModels.
    ''' </summary>
    Public Async Function GetItemsByBursary1Async(ByVal Bursary1 As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookingLineModel))

        Dim ModelListReply As ServerModelListReplyContext(Of BookingLineModel) = Nothing
        ' A new proxy is created on every call, and UseMaster is passed through unchanged.
        Dim DataProxy = New BookingLineProxy(UseMaster, False)

        ' The reply is awaited before the list is touched. With ClearList left False, the new
        ' lines are added to whatever the list already holds.
        ModelListReply = Await DataProxy.GetBookingLineModelListByBursary1Async(Bursary1)

        '' Load Models
        Await Me.LoadListAsync(ModelListReply, ClearList)
        ' Lookups are loaded only after the lines are in the list. They are skipped when this
        ' collection is a dependency of another screen, and LookupsLoaded then keeps its earlier
        ' value.
        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        ' The reply is returned as received, so callers can still read the server's answer after
        ' its models have been loaded.
        Return ModelListReply

    End Function

#End Region

#Region " Bursary2 "

    ''' <summary>
    ''' Gets a List of Booking Line Models from the business layer, filtered by 
    ''' the second bursary, optionally clearing the ViewModelList before adding new ViewModels.
    ''' </summary>
    Public Async Function GetItemsByBursary2Async(ByVal Bursary2 As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookingLineModel))

        Dim ModelListReply As ServerModelListReplyContext(Of BookingLineModel) = Nothing
        Dim DataProxy = New BookingLineProxy(UseMaster, False)

        ModelListReply = Await DataProxy.GetBookingLineModelListByBursary2Async(Bursary2)

        '' Load Models
        Await Me.LoadListAsync(ModelListReply, ClearList)
        ' As with the first bursary, lookups are loaded only when this is not a dependency list.
        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return ModelListReply

    End Function

#End Region

#Region " ExamCentre "

    ''' <summary>
    ''' Gets a List of Booking Line Models from the business layer, filtered by 
    ''' exam centre, optionally clearing the ViewModelList before adding new ViewModels.
    ''' </summary>
    Public Async Function GetItemsByExamCentreAsync(ByVal ExamCentre As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookingLineModel))

        Dim ModelListReply As ServerModelListReplyContext(Of BookingLineModel) = Nothing
        Dim DataProxy = New BookingLineProxy(UseMaster, False)

        ModelListReply = Await DataProxy.GetBookingLineModelListByExamCentreAsync(ExamCentre)

        '' Load Models
        Await Me.LoadListAsync(ModelListReply, ClearList)
        ' Lookups are skipped for dependency lists, as above.
        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return ModelListReply

    End Function

#End Region

#Region " ExamBoardGrade "

    ''' <summary>
    ''' Gets a List of Booking Line Models from the business layer, filtered by 
    ''' exam board grade, optionally clearing the ViewModelList before adding new ViewModels.
    ''' </summary>
    Public Async Function GetItemsByExamBoardGradeAsync(ByVal ExamBoardGrade As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookingLineModel))

        Dim ModelListReply As ServerModelListReplyContext(Of BookingLineModel) = Nothing
        Dim DataProxy = New BookingLineProxy(UseMaster, False)

        ModelListReply = Await DataProxy.GetBookingLineModelListByExamBoardGradeAsync(ExamBoardGrade)

        '' Load Models
        Await Me.LoadListAsync(ModelListReply, ClearList)
        ' Lookups are skipped for dependency lists, as above.
        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return ModelListReply

    End Function

#End Region


#End Region

End Class
