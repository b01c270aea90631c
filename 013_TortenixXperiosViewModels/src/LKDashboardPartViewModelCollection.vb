' Supplies dashboard-part lookup items to the view, loading them from the server on first read of
' the filtered list rather than up front. Reading VMFilteredLK while VMLK is empty starts a
' background query and returns Nothing. When the load finishes, LoadLookupItemsAsync replaces VMLK
' and raises a change for VMFilteredLK (directly, or through auto-selection), so bindings read the
' list again. FilterChanged clears VMLK so that the next read queries afresh.
Imports System.Collections.ObjectModel
Imports System.Threading.Tasks
Imports System.Net.Http
imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Public Class LKDashboardPartViewModelCollection
    Inherits LKBaseViewModelCollection

#Region "Contructors"

#End Region

#Region "Public Properties"

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKDashboardPartViewModel)
        Get
            ' Any exception while building the list is swallowed and yields Nothing.
            Try
                If VMLK Is Nothing Then
                    ' GettingData stops repeated reads from starting overlapping loads while one
                    ' is still running.
                    If GettingData Then Return Nothing
                    GettingData = True
                    Task.Run(Async Function()
                                 Try
                                     ' A 36-character filter with a hyphen at index 8 has the
                                     ' shape of a GUID, so it is matched exactly on the
                                     ' lower-cased DashboardPart column.
                                     If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                                         Await LoadLookupItemsAsync("DashboardPart = '" & LKFilter.ToLower().Replace("'", "''") & "'")
                                         Return
                                     End If
                                     ' Text search runs only when the large-table load returns
                                     ' False and at least 3 characters are typed, e.g. "O'Ne"
                                     ' gives "DashboardPartDsc like 'O''Ne%'", with the quote
                                     ' doubled.
                                     If Not (Await LoadLargeTableLKRecordsAsync()) AndAlso LKFilter.Length >= 3 Then
                                         Await LoadLookupItemsAsync("DashboardPartDsc like '" & LKFilter.Replace("'", "''") & "%'")
                                     End If
                                 Finally
                                     ' Cleared in Finally so a failed load does not block later
                                     ' attempts.
                                     GettingData = False
                                 End Try
                             End Function)
                    ' The caller gets Nothing for now and sees the data on the later change
                    ' notification.
                    Return Nothing
                End If

                ' A list from GetFilteredLKList takes precedence over the default archive
                ' filtering and LookupTakeNo cap below.
                Dim filteredlist As IEnumerable(Of LKDashboardPartViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKDashboardPartViewModel))
                If filteredlist IsNot Nothing Then
                    Return filteredlist
                End If
                If XperiosViewModel.IncludeArchive Then Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                Return VMLK.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKDashboardPartViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKDashboardPartViewModel))
            ' The handler is moved from the old collection to the new one, so a replaced
            ' collection no longer calls ListChanged.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property

#End Region

#Region "Private Properties"

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Private m_vmLK As ObservableCollection(Of LKDashboardPartViewModel)

#End Region

#Region "CRUD"

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        If VMLK Is Nothing Then Return
        Dim dataItem = (From x In VMLK Where x.ID = ID).FirstOrDefault
        If dataItem IsNot Nothing Then dataItem.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        ' Clearing VMLK makes the next VMFilteredLK read trigger a new server query.
        VMLK = Nothing
    End Sub

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of Core.ServerReplyContext)
        ' Returns an empty reply without loading; loading is deferred to the first VMFilteredLK
        ' read.
        Return Await Task.FromResult(New Core.ServerReplyContext)
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)


        Dim lkProxy As New DashboardPartProxy
        Dim serverReply = Await lkProxy.DashboardPartLookupAsync(Predicate)
        If Not serverReply. _
            Success Then
            ' A failed reply still leaves an empty, non-Nothing collection, so VMFilteredLK does
            ' not start another load.
            VMLK = New ObservableCollection(Of LKDashboardPartViewModel)
        Else
            VMLK = New ObservableCollection(Of LKDashboardPartViewModel)
            For Each item In serverReply.ModelList
                VMLK.Add(New LKDashboardPartViewModel With {.LKDashboardPartModel = item, .ParentCollection = Me})
            Next
        End If

        ' SetSelectedAsync reads VMFilteredLK, so this branch does not raise the change
        ' notification itself.
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(Index:=-1)
        Else
            RaisePropertyChanged("VMFilteredLK")
        End If

        Return serverReply

    End Function

    Public Overrides Async Function SetSelectedAsync(ByVal Index As Integer) As Task
        ' Index -1 selects the first item that is shown and not archived, or Nothing if none
        ' qualifies.
        If Index = -1 Then
            Dim filtered = VMFilteredLK
            If filtered Is Nothing Then Return
            Await SetCurrentLKViewModelAsync(
                (From x In filtered Where x.ShowItem And Not x.Archive).FirstOrDefault()
            )

        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If

    End Function

#End Region

End Class
