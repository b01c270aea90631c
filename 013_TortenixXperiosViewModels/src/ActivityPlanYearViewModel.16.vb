Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ActivityPlanYearViewModel

#Region " Lookups "

#Disable Warning BC42353 ' Function 'LoadLookupsAsync' appears to be a coroutine. Consider making either the function or the containing sub-routine asynchronous.
    ''' <summary>
    ''' Load the lookups
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
#Enable Warning BC42353 ' Function 'LoadLookupsAsync' appears to be a coroutine. Consider making either the function or the containing sub-routine asynchronous.

        If Not LookupsLoaded Then

            ' Set before the first await, so a call made while loading skips the fetch; it
            ' stays set after a failed reply, so lookups are not retried.
            LookupsLoaded = True

            Dim ayProxy As New AcademicYearProxy(UseMaster, False)
            ' With ConfigureAwait(False) the code after this await, including the
            ' property-change notices, may run off the calling thread.
            Dim reply = Await ayProxy.AcademicYearLookupAsync("").ConfigureAwait(False)

            Dim ayl As New List(Of LKAcademicYearViewModel)
            If reply.Success Then
                For Each lkam In reply.ModelList
                    ayl.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = lkam})
                Next
                Me.AcademicYearLK = ayl
            Else
                ' A failed reply leaves an empty list rather than none.
                Me.AcademicYearLK = New List(Of LKAcademicYearViewModel)
            End If
            RaisePropertyChanged("AvailableAcademicYearLK")
            RaisePropertyChanged("AcademicYear_DisplayName")

            Dim aryProxy As New ActivityRateProxy(UseMaster, False)
            Dim reply1 = Await aryProxy.ActivityRateLookupAsync("").ConfigureAwait(False)

            Dim aryl As New List(Of LKActivityRateViewModel)
            If reply1.Success Then
                For Each lkar In reply1.ModelList
                    aryl.Add(New LKActivityRateViewModel With {.LKActivityRateModel = lkar})
                Next
                Me.ActivityRateLK = aryl
            Else
                Me.ActivityRateLK = New List(Of LKActivityRateViewModel)
            End If
            RaisePropertyChanged("AvailableActivityRateLK")
            RaisePropertyChanged("ActivityRate_DisplayName")

        End If

        ' Runs on every call, whether or not the lookups were fetched.
        Await LoadLookupsCompletedAsync()

        Return True

    End Function

#End Region

End Class
