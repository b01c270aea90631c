' Keeps a lazily loaded lookup list of report-pupil-level view models and exposes a filtered view
' of it for binding. Reading VMFilteredLK while VMLK is Nothing starts LoadData on a background
' task and returns Nothing. The load fills VMLK through the proxy and then either auto-selects or
' raises VMFilteredLK, so a bound view reads it again. FilterChanged clears VMLK so that the next
' read reloads with the current filter, and GettingData stops a second load from starting while
' one is running.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core

Public Class LKReportPupilLevelViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKReportPupilLevelViewModel)

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKReportPupilLevelViewModel)
        Get
            Try
                If VMLK Is Nothing Then
                    If GettingData Then
                        Return Nothing
                    Else
                        GettingData = True
                        Task.Run(AddressOf LoadData)
                        Return Nothing
                    End If
                End If
                ' A non-null result from GetFilteredLKList wins. Otherwise the first LookupTakeNo
                ' items are returned, and archived rows are skipped unless IncludeArchive is set.
                Dim TempLK As IEnumerable(Of LKReportPupilLevelViewModel) = GetFilteredLKList()
                If TempLK IsNot Nothing Then
                    Return TempLK
                End If
                If XperiosViewModel.IncludeArchive Then
                    Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                Else
                    Return VMLK.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                End If
            Catch ex As Exception
                Return Nothing
            End Try

        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKReportPupilLevelViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKReportPupilLevelViewModel))
            ' The handler is detached from the old collection before it is replaced, so that
            ' collection no longer calls ListChanged on this instance.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim ModifiedItem = VMLK?.Where(Function(x) x.LKReportPupilLevelModel.ID = ID).FirstOrDefault
        ModifiedItem?.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        ' Clearing VMLK makes the next VMFilteredLK read start a fresh LoadData.
        VMLK = Nothing
    End Sub

    Private Async Function LoadData() As Task
        ' A 36-character filter with a dash at index 8 is treated as an ID and matched exactly in
        ' lower case. Single quotes are doubled so they stay inside the SQL-style string literal.
        If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
            Await LoadLookupItemsAsync("ReportPupilLevel = '" & LKFilter.Replace("'", "''").ToLower & "'")
            GettingData = False
            Return
        End If
        ' When the large-table load returns False, a prefix LIKE search runs only for filters of
        ' three or more characters.
        If Not Await LoadLargeTableLKRecordsAsync() Then
            If LKFilter.Length >= 3 Then
                Await LoadLookupItemsAsync("ReportPupil like '" & LKFilter.Replace("'", "''") & "%'")
            End If
        End If
        GettingData = False
    End Function

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext)
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim ProxyInst As New ReportPupilLevelProxy
        Dim RC = Await ProxyInst.ReportPupilLevelLookupAsync(Predicate)
        ' A failed reply still sets an empty, non-null collection, so later reads do not start
        ' another load.
        If Not RC.Success Then
            VMLK = New ObservableCollection(Of LKReportPupilLevelViewModel)
        Else
            VMLK = New ObservableCollection(Of LKReportPupilLevelViewModel)
            For Each Item In RC.ModelList
                VMLK.Add(New LKReportPupilLevelViewModel With {.LKReportPupilLevelModel = Item, .ParentCollection = Me})
            Next
        End If
        ' With AutoSelect on, index -1 selects the first shown, non-archived item, and that path
        ' raises no VMFilteredLK notification here.
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        Else
            RaisePropertyChanged("VMFilteredLK")
        End If
        Return RC
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

        ' Any other index selects by position, and ElementAtOrDefault gives Nothing when the index
        ' is out of range.
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem And x.Archive = False).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function

    Public Sub New()
    End Sub

End Class
