' Holds data point lookup view models and loads them lazily from the server. Reading VMFilteredLK
' with no list loaded starts GetDataFromServer on a background task and returns Nothing. The load
' fills VMLK, then either selects an item or raises a change for VMFilteredLK, so bound views read
' it again. GettingData blocks a second fetch while one runs, and FilterChanged clears VMLK so the
' next read fetches again with the current LKFilter.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Public Class LKDataPointViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKDataPointViewModel)

#Region "Properties"

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKDataPointViewModel)
        Get
            Try
                If VMLK Is Nothing Then
                    ' The flag blocks a second background fetch while one is still running;
                    ' callers get Nothing until the load raises its notification.
                    If GettingData = True Then Return Nothing
                    GettingData = True
                    Call Task.Run(AddressOf GetDataFromServer)
                    Return Nothing
                End If

                Dim FilteredList As IEnumerable(Of LKDataPointViewModel) = GetFilteredLKList()
                If Not FilteredList Is Nothing Then Return FilteredList

                ' Archived rows, those whose Archive is not 0, appear only when IncludeArchive is
                ' set; either way at most LookupTakeNo items are returned.
                If XperiosViewModel.IncludeArchive = True Then Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                Return VMLK.Where(Function(c) c.LKDataPointModel.Archive = 0).Take(XperiosViewModel.LookupTakeNo)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKDataPointViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKDataPointViewModel))
            ' Detach from the old collection before swapping, so its changes no longer reach
            ' ListChanged.
            If Not m_vmLK Is Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If Not m_vmLK Is Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property

#End Region

#Region "Events"

#End Region

#Region "Functions - Private"
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub
#End Region

#Region "Functions - Public"
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim itm = VMLK?.Where(Function(c) c.LKDataPointModel.ID = ID).FirstOrDefault
        itm?.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        VMLK = Nothing

    End Sub

#Region "Functions - Load"
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim Rtn = Await New DataPointProxy().DataPointLookupAsync(Predicate)
        ' Even on failure VMLK becomes an empty, non-Nothing collection, so VMFilteredLK does not
        ' start another fetch.
        If Not Rtn.Success Then
            VMLK = New ObservableCollection(Of LKDataPointViewModel)
        Else
            VMLK = New ObservableCollection(Of LKDataPointViewModel)
            For Each objLK As LKDataPointModel In Rtn.ModelList
                VMLK.Add(New LKDataPointViewModel() With {.LKDataPointModel = objLK, .ParentCollection = Me})
            Next
        End If

        If AutoSelect = True AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        Else
            RaisePropertyChanged("VMFilteredLK")
        End If

        Return Rtn
    End Function
#End Region

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' Index -1 picks the first non-archived item of the filtered list.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(c) c.LKDataPointModel.Archive = 0).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function

#End Region

    Private Async Function GetDataFromServer() As Task
        ' A 36-character value with a dash at position 8 is treated as a GUID string and matched
        ' exactly, lower-cased, with single quotes doubled.
        If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
            Await LoadLookupItemsAsync("DataPoint = '" & LKFilter.Replace("'", "''").ToLower & "'")
        Else
            ' When the large-table load returns False, a description prefix search runs, but only
            ' for filters of three or more characters.
            If Not Await LoadLargeTableLKRecordsAsync Then
                If LKFilter.Length >= 3 Then Await LoadLookupItemsAsync("DataPointDsc like '" & LKFilter.Replace("'", "''") & "%'")
            End If
        End If
        ' Clearing the flag lets a later read of VMFilteredLK fetch again.
        GettingData = False
    End Function
End Class
