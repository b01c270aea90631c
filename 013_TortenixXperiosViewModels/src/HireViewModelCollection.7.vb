' Loads hire records from a HireProxy into this collection as lookup entries filtered by status, a
' single record by ID, a page of records, or records filtered by academic year or activity rate.
' The loaders either build HireViewModel instances bound to this collection and await their
' InitialiseDataloadAsync, or hand the proxy reply to LoadListAsync. The single-item and filtered
' loaders also refresh lookups through LoadLookupsAsync unless IsDependancyViewModel is set. The
' proxy reply is returned so callers can check Success.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class HireViewModelCollection

    Public Async Function GetLookupByStatusAsync(Status As String, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' ClearList defaults to True here but to False in the filtered loaders below, so repeated
        ' status lookups replace the list unless told otherwise.
        If ClearList = True Then
            VmList.Clear()
        End If

        Using lMp As New HireProxy(UseMaster, False)
            Dim lRc As ServerLKModelListReplyContext(Of LKHireModel) = Await lMp.HireLookupByStatusAsync(Status)

            ' On failure the list may already have been cleared above and stays empty.
            If lRc.Success = False Then
                Return lRc.ToServerReplyContext
            End If

            For Each lModel As LKHireModel In lRc.ModelList
                Dim lVm As New HireViewModel(Me, True, Nothing, New LKHireViewModel With {.LKHireModel = lModel}, False)
                Await lVm.InitialiseDataloadAsync
            Next

        End Using

        Return New ServerReplyContext

    End Function

    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

        Dim lMp As New HireProxy(UseMaster, False)
        Dim lRc As ServerModelReplyContext(Of HireModel) = Await lMp.GetHireModelAsync(ID)

        ' The list is cleared only once a model has arrived, so a failed or empty fetch leaves the
        ' current items in place.
        If lRc.Success = True AndAlso lRc.Model IsNot Nothing Then

            VmList.Clear()
            Await New HireViewModel(Me, True, lRc.Model, Nothing, False).InitialiseDataloadAsync

            If IsDependancyViewModel = False Then
                LookupsLoaded = Await LoadLookupsAsync
            End If

            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If

        Return lRc

    End Function

    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

        Using lMp As New HireProxy(UseMaster, False)
            Dim lRc As ServerModelListReplyContext(Of HireModel) = Await lMp.GetHireModelListAsync(IncludeArchive, Offset, Take)
            ' Offset = 0 fills the same argument the filtered loaders pass ClearList into, so page
            ' one (Offset 0) gives True and a later page (Offset 50) gives False.
            Await LoadListAsync(lRc, Offset = 0)

            Return lRc.ToServerReplyContext

        End Using

    End Function

    Public Async Function GetItemsByAcademicYearAsync(AcademicYear As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.HireModel))

        Dim lMp As New HireProxy(UseMaster, False)
        Dim lRc As ServerModelListReplyContext(Of Models.HireModel) = Await lMp.GetHireModelListByAcademicYearAsync(AcademicYear)

        Await LoadListAsync(lRc, ClearList)
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync
        End If

        Return lRc

    End Function

    Public Async Function GetItemsByActivityRateAsync(ActivityRate As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.HireModel))

        Dim lMp As New HireProxy(UseMaster, False)
        Dim lRc As ServerModelListReplyContext(Of Models.HireModel) = Await lMp.GetHireModelListByActivityRateAsync(ActivityRate)

        Await LoadListAsync(lRc, ClearList)
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync
        End If

        Return lRc

    End Function

End Class
