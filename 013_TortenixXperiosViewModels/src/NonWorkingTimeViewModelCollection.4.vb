' Fills this collection's VmList with NonWorkingTimeViewModel instances fetched through
' NonWorkingTimeProxy. It can load lookup rows filtered by academic year and either a contact or a
' service type, a single full model by ID, or a page of models. Each built item gets Me as its
' owner and has InitialiseDataloadAsync awaited before the next one. A failed server reply is
' handed back to the caller as a ServerReplyContext.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class NonWorkingTimeViewModelCollection
    Inherits ListBaseViewModelCollection(Of NonWorkingTimeViewModel)


#Region "Lookups"


    Public Async Function GetLookupByAcademicYearContactIDAsync(ByVal AcademicYear As Guid, ByVal ContactID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' With ClearList False, a second lookup appends to rows already loaded. The list is
        ' cleared before the server call, so a failed reply leaves it empty.
        If ClearList Then
            VmList.Clear()
        End If

        Using tProxy As New NonWorkingTimeProxy(UseMaster, False)

            Dim oReply As ServerLKModelListReplyContext(Of LKNonWorkingTimeModel) = Await tProxy.NonWorkingTimeLookupByAcademicYearContactIDAsync(AcademicYear, ContactID)
            If Not oReply.Success Then Return oReply.ToServerReplyContext()

            For Each i In oReply.ModelList
                ' The full-model argument is Nothing and the lookup row travels inside the
                ' LKNonWorkingTimeViewModel wrapper, the reverse of what GetItemAsync passes.
                Await New NonWorkingTimeViewModel(Me, True, Nothing, New LKNonWorkingTimeViewModel With {.LKNonWorkingTimeModel = i}, False).InitialiseDataloadAsync()
            Next
        End Using

        ' On success a new ServerReplyContext is returned, not oReply.
        Return New ServerReplyContext
    End Function

    Public Async Function GetLookupByAcademicYearServiceTypeAsync(ByVal AcademicYear As Guid, ByVal ServiceType As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            VmList.Clear()
        End If

        Using tProxy As New NonWorkingTimeProxy(UseMaster, False)

            Dim oReply As ServerLKModelListReplyContext(Of LKNonWorkingTimeModel) = Await tProxy.NonWorkingTimeLookupByAcademicYearServiceTypeAsync(AcademicYear, ServiceType)
            If Not oReply.Success Then Return oReply.ToServerReplyContext()

            For Each i In oReply.ModelList
                Await New NonWorkingTimeViewModel(Me, True, Nothing, New LKNonWorkingTimeViewModel With {.LKNonWorkingTimeModel = i}, False).InitialiseDataloadAsync()
            Next
        End Using

        Return New ServerReplyContext
    End Function


#End Region

#Region "Data Loads"

    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)

        Dim tServerReply As ServerModelReplyContext(Of NonWorkingTimeModel) = Await New NonWorkingTimeProxy(UseMaster, False).GetNonWorkingTimeModelAsync(ID)
        ' The list is cleared only when a model actually came back, so a failed or empty fetch
        ' keeps the current items.
        If tServerReply.Success AndAlso tServerReply.Model IsNot Nothing Then
            VmList.Clear()
            Await New NonWorkingTimeViewModel(Me, True, tServerReply.Model, Nothing, False).InitialiseDataloadAsync()
            ' Only a collection that is not a dependency loads its lookups.
            If Not IsDependancyViewModel Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If

            RaisePropertyChanged(NameOf(VmList))
            RaisePropertyChanged(NameOf(VmFilteredList))
        End If

        Return tServerReply

    End Function

    Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)
        Dim tServerReply As ServerModelListReplyContext(Of NonWorkingTimeModel)
        Using PR As New NonWorkingTimeProxy(UseMaster, False)
            tServerReply = Await PR.GetNonWorkingTimeModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            ' Offset = 0 passes True only for the first page: Offset 0 gives True, while Offset 50
            ' gives False.
            Await LoadListAsync(tServerReply, Offset = 0)
            Return tServerReply.ToServerReplyContext
        End Using
    End Function

#End Region

End Class
