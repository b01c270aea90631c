' Holds the assessment lookup list and serves a filtered, capped view of it for selection.
' LoadLookupItemsAsync rebuilds vmLK from the proxy reply, links each item back to this
' collection, raises a change for vmFilteredLK and selects a first item. vmFilteredLK matches
' AssessmentCode prefixes against LKFilter case-insensitively, drops archived items unless
' IncludeArchive is set and caps the count at LookupTakeNo, going through GetFilteredLKList first.
' SetSelected reads that filtered view, so its index counts filtered positions.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Tortenix.Models

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.ViewModels.EnsembleViewModel


Public Class LKAssessmentViewModelCollection
    Inherits LKBaseViewModelCollection

    Public Property vmLK() As ObservableCollection(Of LKAssessmentViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKAssessmentViewModel))
            ' Moves the CollectionChanged subscription from the old collection to the new one, so
            ' a replaced list keeps no handler pointing here.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("vmLK")
        End Set
    End Property
    Private m_vmLK As ObservableCollection(Of LKAssessmentViewModel)

    Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Public ReadOnly Property vmFilteredLK() As IEnumerable(Of LKAssessmentViewModel)
        Get

            If vmLK Is Nothing Then Return Nothing

            ' The queries are deferred, so this Try only covers building them; the filtering runs,
            ' and can throw, when the caller enumerates.
            Try

                ' Here GetFilteredLKList already filters, sorts by Position and caps, so the
                ' archive filter and Take below repeat that work.
                Dim LKFilteredList As IEnumerable(Of LKAssessmentViewModel) = GetFilteredLKList() 'this can be overridden in child modules (e.g.:  an LK table has a different view than the default)

                If LKFilteredList IsNot Nothing Then
                    If IncludeArchive Then
                        Return LKFilteredList.Take(LookupTakeNo)
                    Else
                        Return LKFilteredList.Where(Function(x) x.Archive = False).Take(LookupTakeNo)
                    End If
                Else

                    ' Reached only when GetFilteredLKList returns Nothing; this path does not
                    ' sort, so items keep load order.
                    If IncludeArchive Then
                        Return vmLK.Where(Function(x) x.AssessmentCode.ToLower.StartsWith(LKFilter.ToLower)).Take(LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) x.AssessmentCode.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(LookupTakeNo)
                    End If

                End If

            Catch ex As Exception
                Return Nothing
            End Try

        End Get
    End Property

    Public Sub SetSelected(ByVal Index As Integer)

        If Index = -1 Then
            ' If no item is both shown and not archived, CurrentLKModel becomes Nothing.
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            ' Indexing an IEnumerable in VB calls ElementAtOrDefault, so an index past the
            ' filtered end gives Nothing.
            CurrentLKModel = vmFilteredLK(Index)
        End If

    End Sub

    Public Overrides Sub RefreshModifiedItem(ByVal ID As System.Guid)

        ' An ID that does not belong to a loaded item is ignored.
        Dim LKItem = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault()
        If LKItem IsNot Nothing Then LKItem.LookupChanged("")

    End Sub

#Region " Service Broker Calls "

    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim Proxy As New DataProxy.AssessmentProxy()
        Dim Reply = Await Proxy.AssessmentLookupAsync(Predicate, UseMaster)

        ' Both branches assign a new collection through the vmLK setter, so a failed load leaves
        ' an empty list rather than the old items.
        If Not Reply.Success Then
            vmLK = New ObservableCollection(Of LKAssessmentViewModel)()

        Else
            vmLK = New ObservableCollection(Of LKAssessmentViewModel)()

            For Each LKModel In Reply.ModelList
                Dim LKvmItem As New LKAssessmentViewModel()
                LKvmItem.LKAssessmentModel = LKModel
                LKvmItem.ParentCollection = Me
                vmLK.Add(LKvmItem)
            Next

        End If

        RaisePropertyChanged("vmFilteredLK")

        If vmLK.Count > 0 Then
            SetSelected(-1)
        End If

        Return Reply

    End Function

#End Region

    Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)

        If IncludeArchive Then
            ' The cap applies after sorting. With a cap of 2 and positions 3, 1, 2 in load
            ' order, the result holds positions 1 and 2.
            Return vmLK.Where(Function(x) x.AssessmentCode.ToLower().StartsWith(LKFilter.ToLower())).OrderBy(Function(x) x.Position).Take(LookupTakeNo)

        Else
            Return vmLK.Where(Function(x) x.AssessmentCode.ToLower().StartsWith(LKFilter.ToLower()) AndAlso Not x.Archive).OrderBy(Function(x) x.Position).Take(LookupTakeNo)
        End If

    End Function

End Class
