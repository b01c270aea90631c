' Loads the academic year lookup list from the server and exposes its non-archived entries for
' binding. LookupsLoaded stops a repeat request once a load has started or succeeded, and it is
' reset on failure so a later call retries.
Option Explicit On
Option Strict On

Imports Zendevio.ViewModels
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core

Partial Public Class ActivityRateViewModel

    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)

    ''' <summary>
    ''' Archived years are filtered out on each read, giving a new list every time; Nothing is
    ''' returned before any load.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If AcademicYearLK IsNot Nothing Then
                Return AcademicYearLK.Where(Function(x) Not x.Archive).ToList()
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Overrides Async Function LoadLookups As Task(Of Boolean)
 
			If Not LookupsLoaded Then
				' The flag is set before the await, so a second call made during the request
				' returns True instead of starting another load.
				LookupsLoaded = True

       Dim AcademicYearProxy As New Tortenix.DataProxy.AcademicYearProxy
       Dim ServerReply As Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.LKAcademicYearModel) = Nothing
       Try
           ' ConfigureAwait(False) lets the rest of the method, including the change
           ' notifications, run off the caller's synchronization context.
           ServerReply = Await AcademicYearProxy.AcademicYearLookupAsync("", False).ConfigureAwait(False)
       Catch
           ' An exception resets the flag so a later call can retry, then propagates to the
           ' caller.
           LookupsLoaded = False
           Throw
       End Try
       Dim lkList As New List(Of LKAcademicYearViewModel)
       If ServerReply.Success Then
           For Each lkItem In ServerReply.ModelList
               Dim lkVM As New LKAcademicYearViewModel()
               lkVM.LKAcademicYearModel = lkItem
               lkList.Add(lkVM)
           Next
           AcademicYearLK = lkList
       Else
           ' A failed reply leaves an empty list and resets the flag, so this call returns False
           ' and the next one retries.
           AcademicYearLK = New List(Of LKAcademicYearViewModel)()
           LookupsLoaded = False
       End If
       RaisePropertyChanged(NameOf(AvailableAcademicYearLK))
       RaisePropertyChanged("AcademicYear_DisplayName")
       RaisePropertyChanged("AcademicYear_DisplayName")
            End If
            Return LookupsLoaded
    End Function

	

End Class
