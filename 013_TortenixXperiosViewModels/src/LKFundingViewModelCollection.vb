' Loads funding lookup items from the funding proxy into an observable collection of
' LKFundingViewModel wrappers and serves a filtered, size-limited view of them.
' LoadLookupItemsAsync replaces VMLK on every load, may auto-select an entry, and then signals
' VMFilteredLK. That view is recomputed on each read from LKFilter, the archive setting and
' LookupTakeNo.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Public Class LKFundingViewModelCollection
    Inherits LKBaseViewModelCollection

#Region "Properties"

    Private m_vmLK As ObjectModel.ObservableCollection(Of LKFundingViewModel)

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKFundingViewModel)
        Get
            ' A 36-character filter with a hyphen at position 8 has the shape of a textual Guid,
            ' so it is matched against item IDs rather than descriptions.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) x.ID.ToString.StartsWith(LKFilter))
            End If

            Try
                If VMLK Is Nothing Then
                    Return Nothing
                End If

                ' A list from GetFilteredLKList takes priority; the description prefix match below
                ' applies only when it returns Nothing.
                Dim lst As IEnumerable(Of LKFundingViewModel) = GetFilteredLKList()

                If Not lst Is Nothing Then
                    If XperiosViewModel.IncludeArchive Then
                        Return lst.Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return lst.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                    End If
                Else
                    If XperiosViewModel.IncludeArchive Then
                        ' Matching is a case-insensitive prefix test, so the filter "gr" keeps
                        ' "Grant" but not "Program"; Take then caps the result at LookupTakeNo
                        ' items.
                        Return VMLK.Where(Function(x) x.FundingDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return VMLK.Where(Function(x) Not x.Archive AndAlso x.FundingDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property VMLK As ObjectModel.ObservableCollection(Of LKFundingViewModel)
        Get
            Return (m_vmLK)
        End Get
        Set(value As ObjectModel.ObservableCollection(Of LKFundingViewModel))
            ' Detaching from the old collection before attaching to the new one stops a replaced
            ' collection from still calling ListChanged.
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

#End Region

#Region "Event Handlers"

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

#End Region

#Region "Public Interface"

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim lk As LKFundingViewModel = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
        lk.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim proxy As New DataProxy.FundingProxy
        Dim reply As ServerLKModelListReplyContext(Of Models.LKFundingModel) = Await proxy.FundingLookupAsync(Predicate)

        If Not reply.Success Then
            ' A failed reply still leaves an empty, non-null VMLK, and that failing reply is
            ' returned to the caller.
            VMLK = New ObjectModel.ObservableCollection(Of LKFundingViewModel)
        Else
            VMLK = New ObjectModel.ObservableCollection(Of LKFundingViewModel)

            For Each lk As Models.LKFundingModel In reply.ModelList
                VMLK.Add(New LKFundingViewModel With {.LKFundingModel = lk, .ParentCollection = Me})
            Next
        End If

        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        End If

        ' VMFilteredLK has no setter, so its change must be announced here after VMLK is rebuilt.
        RaisePropertyChanged("VMFilteredLK")

        Return reply
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' Index -1 picks the first non-archived item in the filtered view, or Nothing if there
            ' is none.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) Not x.Archive).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If

    End Function

#End Region

End Class
