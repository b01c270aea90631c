' Holds the full list of assessment lookup view models loaded from the server and serves a
' filtered, size-limited view of them. LoadLookupItemsAsync replaces VMLK with fresh items that
' point back to this collection, optionally selects the first visible match, then announces
' VMFilteredLK. VMFilteredLK reads the shared LKFilter, IncludeArchive and LookupTakeNo values and
' matches either a full ID or a case-insensitive code prefix. RefreshModifiedItem and
' SetSelectedAsync work against these lists, so VMLK must be loaded before they are called.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKAssessmentViewModelCollection
    Inherits LKBaseViewModelCollection
#Region "Props"
    Private m_vmLK As ObservableCollection(Of LKAssessmentViewModel)

#End Region

#Region "Constructors"


#End Region

#Region "Methods"
#End Region

#Region "Core Table VMs"
    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKAssessmentViewModel)
        Get
            ' A 36-character filter with a dash at index 8 is treated as a GUID. It is matched
            ' against ID with no archive check and no LookupTakeNo
            ' limit.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then 'may be a guid
                If VMLK Is Nothing Then Return Nothing
                ' ID.ToString gives the lowercase hyphenated Guid form, so the ordinal ignore-case
                ' compare also matches an ID typed in upper case.
                Return VMLK.Where(Function(x) x.ID.ToString.Equals(LKFilter, StringComparison.OrdinalIgnoreCase))
            Else
                Try
                    If VMLK Is Nothing Then
                        Return Nothing
                    Else
                        ' The filter list arrives already sorted by Position and AssessmentCode
                        ' and limited. The checks below apply the archive rule and the
                        ' LookupTakeNo limit on top of it.
                        Dim filterList As IEnumerable(Of LKAssessmentViewModel) = GetFilteredLKList()
                        If filterList IsNot Nothing Then 'filter list already takes into account 'IncludeArchive'
                            If XperiosViewModel.IncludeArchive Then
                                Return filterList.Take(XperiosViewModel.LookupTakeNo)
                            Else
                                Return filterList.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                            End If
                        Else
                            If XperiosViewModel.IncludeArchive Then
                                Return VMLK.Where(Function(x) x.AssessmentCode.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                            Else
                                ' This prefix match does no sorting. For example, LKFilter "ab"
                                ' with archive excluded keeps a live "AB1" but drops an archived
                                ' "ab2" and a live "Xab".
                                Return VMLK.Where(Function(x) Not x.Archive AndAlso x.AssessmentCode.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ' Any exception while building the query yields Nothing, the same result as an
                    ' unloaded VMLK.
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    Public Property VMLK() As ObservableCollection(Of LKAssessmentViewModel)
        Get
            Return Me.m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKAssessmentViewModel))
            ' Unhooking the old collection before the swap stops a replaced list from still
            ' raising ListChanged on this instance.
            If Me.m_vmLK IsNot Nothing Then
                RemoveHandler Me.m_vmLK.CollectionChanged, AddressOf Me.ListChanged
            End If
            Me.m_vmLK = value
            If Me.m_vmLK IsNot Nothing Then
                AddHandler Me.m_vmLK.CollectionChanged, AddressOf Me.ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub
#End Region

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' The null-conditional call makes an ID with no match do nothing. A matching item gets
        ' LookupChanged with an empty string.
        VMLK.Where(Function(c) c.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub

    Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)
        If XperiosViewModel.IncludeArchive Then
            ' Take runs after OrderBy, so the limit picks the first matches in sort order.
            ' For example, with LookupTakeNo 50 and 80 matches, all 80 are sorted by Position
            ' and then by AssessmentCode, and the first 50 are kept.
            Return VMLK.Where(Function(x) x.AssessmentCode.ToLower.StartsWith(LKFilter.ToLower)).OrderBy(Function(x) x.Position).ThenBy(Function(x) x.AssessmentCode).Take(XperiosViewModel.LookupTakeNo)
        Else
            Return VMLK.Where(Function(x) Not x.Archive AndAlso x.AssessmentCode.ToLower.StartsWith(LKFilter.ToLower)).OrderBy(Function(x) x.Position).ThenBy(Function(x) x.AssessmentCode).Take(XperiosViewModel.LookupTakeNo)
        End If
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim replyCtx = Await New AssessmentProxy().AssessmentLookupAsync(Predicate)

        ' On both paths VMLK becomes a new empty list, so a failed load clears earlier items. The
        ' failed reply is still returned to the caller.
        If Not replyCtx.Success Then
            VMLK = New ObservableCollection(Of LKAssessmentViewModel)()
        Else
            VMLK = New ObservableCollection(Of LKAssessmentViewModel)()
            For Each um In replyCtx.ModelList
                ' ParentCollection links each item back to this collection.
                VMLK.Add(New LKAssessmentViewModel() With {.LKAssessmentModel = um, .ParentCollection = Me})
            Next
        End If
        ' Index -1 tells SetSelectedAsync to pick the first filtered item with ShowItem set.
        If AutoSelect AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)
        RaisePropertyChanged("VMFilteredLK")
        Return replyCtx
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' If no filtered item has ShowItem set, FirstOrDefault passes Nothing as the current
            ' view model.
            Await Me.SetCurrentLKViewModelAsync(VMFilteredLK.FirstOrDefault(Function(x) x.ShowItem))
        Else
            ' Index counts positions in VMFilteredLK, the filtered and limited sequence, not in
            ' VMLK.
            Await Me.SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function
#Region "Private Methods"

#End Region

End Class
