' Holds the loaded report discipline comment lookups as view models and serves a filtered view of
' them for selection. LoadLookupItemsAsync replaces VMLK with a fresh collection built from the
' server reply, optionally selects the first filtered item, then signals that VMFilteredLK
' changed. Selection works on the filtered sequence, so indexes follow the current LKFilter.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class LKReportDisciplineCommentViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKReportDisciplineCommentViewModel)

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKReportDisciplineCommentViewModel)
        Get
            ' A 36-character filter with a dash at position 8 is taken as an ID, and it matches
            ' only text that equals ID.ToString() exactly: the lowercase hyphenated form. An
            ' unloaded VMLK gives Nothing below.
            If VMLK IsNot Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(M) M.ID.ToString = LKFilter)
            End If
            Try
                If VMLK Is Nothing Then Return Nothing
                ' When GetFilteredLKList gives Nothing, no narrowing applies and the whole VMLK is
                ' returned. Any exception while filtering yields Nothing.
                Dim l_List As IEnumerable(Of LKReportDisciplineCommentViewModel) = GetFilteredLKList()
                If l_List IsNot Nothing Then
                    Return l_List
                Else
                    Return VMLK
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKReportDisciplineCommentViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKReportDisciplineCommentViewModel))
            ' Detaching from the old collection before the swap stops a replaced list from still
            ' calling ListChanged.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Searches all of VMLK, not the filtered view; an unknown ID does nothing.
        Dim l_ExistingVMItem As LKReportDisciplineCommentViewModel = (From l_LK In VMLK Where l_LK.ID = ID).FirstOrDefault()
        If l_ExistingVMItem IsNot Nothing Then l_ExistingVMItem.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim l_ServerReply As ServerLKModelListReplyContext(Of LKReportDisciplineCommentModel) = Await New Tortenix.Xperios.DataProxy.ReportDisciplineCommentProxy().ReportDisciplineCommentLookupAsync(Predicate)
        If Not l_ServerReply.Success Then
            ' A failed load still installs an empty collection, so bindings show no stale items.
            ' The failing reply is still returned.
            VMLK = New ObservableCollection(Of LKReportDisciplineCommentViewModel)
        Else
            VMLK = New ObservableCollection(Of LKReportDisciplineCommentViewModel)
            For Each l_LK As LKReportDisciplineCommentModel In l_ServerReply.ModelList
                VMLK.Add(New LKReportDisciplineCommentViewModel() With {.LKReportDisciplineCommentModel = l_LK, .ParentCollection = Me})
            Next
        End If
        If AutoSelect AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)
        ' VMFilteredLK has no setter, so its change is announced here, after loading and any
        ' auto-selection.
        RaisePropertyChanged("VMFilteredLK")
        Return l_ServerReply
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        ' -1 picks the first filtered item, or Nothing if the filter leaves none. Other values
        ' index the filtered view, so with three matches, Index 2 selects the third.
        Select Case Index
            Case -1
                Await SetCurrentLKViewModelAsync((From l_ILK In VMFilteredLK).FirstOrDefault())
            Case Else
                Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End Select
    End Function

End Class
