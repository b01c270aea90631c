' Keeps the report-pupil lookup list for the lookup control, loads it through the report-pupil
' proxy and exposes a capped, filtered view of it. Reading VMFilteredLK while VMLK is Nothing
' starts a background load and returns Nothing for now. Once the load fills VMLK, it either
' auto-selects an item or raises a change notice for VMFilteredLK, so a binding reads the property
' again. FilterChanged clears VMLK, so the next read reloads with the new filter.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class LKReportPupilViewModelCollection
    Inherits LKBaseViewModelCollection
    Public Property VMLK As ObservableCollection(Of LKReportPupilViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKReportPupilViewModel))
            ' The handler is detached from the outgoing collection before the swap, so only the
            ' current collection stays wired to ListChanged.
            If m_vmLK IsNot Nothing Then
                'Unhook the CollectionChanged event handler.
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                'Hook the CollectionChanged event handler.
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property
    Private m_vmLK As ObservableCollection(Of LKReportPupilViewModel)
    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Matches on the model ID; the first hit gets a lookup refresh.
        Dim pp As LKReportPupilViewModel = VMLK.Where(Function(x) x.LKReportPupilModel.ID = ID).FirstOrDefault
        pp.LookupChanged("")
    End Sub
    Public Overrides Sub FilterChanged()
        ' Setting Nothing makes the next VMFilteredLK read start a fresh load.
        VMLK = Nothing
    End Sub
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKReportPupilViewModel)
        Get
            Try
                If VMLK Is Nothing Then
                    ' While GettingData is set, no second background load is started.
                    If GettingData Then
                        VMFilteredLK = Nothing
                        Exit Property
                    End If
                    Task.Run(Async Function()
                                 ' A 36-character filter with a hyphen at index 8 has the GUID
                                 ' text layout, so it is matched exactly on ReportPupil in lower
                                 ' case. Single quotes are doubled to keep the predicate's string
                                 ' literal intact.
                                 If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                                     Await LoadLookupItemsAsync("ReportPupil = '" & LKFilter.ToLower.Replace("'", "''") & "'")
                                 Else
                                     ' If LoadLargeTableLKRecordsAsync returns False, a filter of
                                     ' 3 or more characters does a prefix match on ReportPeriod.
                                     ' For example, "2023" becomes "like '2023%'", while "ab"
                                     ' loads nothing.
                                     If Not Await LoadLargeTableLKRecordsAsync() AndAlso LKFilter.Length >= 3 Then
                                         Await LoadLookupItemsAsync("ReportPeriod like '" & LKFilter.Replace("'", "''") & "%'")
                                     End If
                                     GettingData = False
                                 End If
                             End Function)
                    VMFilteredLK = Nothing
                    Exit Property
                End If
                Dim rr As IEnumerable(Of LKContactViewModel) = GetFilteredLKList()
                If rr IsNot Nothing Then
                    VMFilteredLK = rr
                    Exit Property
                End If

                ' Both branches cap the result at LookupTakeNo items, and archived items are
                ' dropped unless IncludeArchive is set.
                If XperiosViewModel.IncludeArchive Then
                    VMFilteredLK = VMLK.Take(XperiosViewModel.LookupTakeNo)
                Else
                    VMFilteredLK = VMLK.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                End If
            Catch ex As Exception
                VMFilteredLK = Nothing
            End Try
        End Get
    End Property
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim result As ServerLKModelListReplyContext(Of LKReportPupilModel) = Await New DataProxy.ReportPupilProxy().ReportPupilLookupAsync(Predicate)
        If result.Success Then
            ' A failed reply still leaves an empty collection rather than Nothing, so VMFilteredLK
            ' will not trigger another load.
            VMLK = New ObservableCollection(Of LKReportPupilViewModel)
            For Each li In result.ModelList
                VMLK.Add(New LKReportPupilViewModel With {.LKReportPupilModel = li, .ParentCollection = Me})
            Next
        Else
            VMLK = New ObservableCollection(Of LKReportPupilViewModel)
        End If
        If AutoSelect AndAlso VMLK.Count > 0 Then
            ' With AutoSelect, index -1 selects the first shown, non-archived item.
            Await SetSelectedAsync(-1)
        Else
            RaisePropertyChanged("VMFilteredLK")
        End If

        Return result
    End Function
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync((From c In VMFilteredLK Where c.ShowItem = True And c.Archive = False).FirstOrDefault)
        Else
            ' ElementAtOrDefault passes Nothing for an index outside the filtered list.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function
End Class
