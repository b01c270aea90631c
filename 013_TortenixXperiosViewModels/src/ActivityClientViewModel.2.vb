' Loads the hires awaiting provision for one service category, builds a view model for each
' returned record and loads its assignments.
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text.Json
Imports Azure.Storage.Blobs
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp
Imports VelneNor.SDK
Imports VelneNor.SDK.Enums


Partial Public Class PupilActivityViewModelCollection
    Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)
    Implements IPupilActivityViewModelCollection, IActivityClientViewModel, IExcelViewModel

#Region "Methods"


    Public Async Function HireLookupAwaitingProvidedAsync(ServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum) As Task(Of ServerReplyContext)

        Dim pobjProxyReply = Await New HireProxy().HireLookupAwaitingProvidedAsync(ServiceTypeCategory)

        ' The list is replaced before success is checked, so a failed lookup leaves it empty
        ' instead of stale.
        VmList = New NotifyingList(Of IPupilActivityViewModel)

        If pobjProxyReply.Success Then

            For Each objAppModel In pobjProxyReply.ModelList


                Dim pobjAppVM As New HireViewModel(Me, True, Nothing, New LKHireViewModel With {.LKHireModel = objAppModel}, False) With {
                                                                        .IsAwaitingProvide = True
                                                                     }

                ' Awaited inside the loop, so assignments load one hire at a time, in reply order.
                Await Me.LoadAssignmentsAsync(pobjAppVM.HireID)

            Next

        End If

        ' Runs even after a failed lookup, so the loading indicator always clears.
        RefreshCollectionList()
        ShowLoadingProgress = False
        ShowActivityGrid = True

        ' Callers check Success on this reply themselves.
        Return pobjProxyReply
    End Function
#End Region
#Region "AuditionApplicant Methods"


#End Region


End Class
