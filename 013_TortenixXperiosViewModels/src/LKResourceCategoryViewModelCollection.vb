' Holds the resource category lookup list and the filtered view that lookup controls bind to.
' LoadLookupItemsAsync replaces VMLK with view models built from the proxy reply, each linked back
' to this collection. It then optionally selects the first shown item and raises a change for
' VMFilteredLK. VMFilteredLK recomputes its result on every read from VMLK, LKFilter and the
' shared XperiosViewModel archive and size settings.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Public Class LKResourceCategoryViewModelCollection
    Inherits LKBaseViewModelCollection

#Region "Ctor and Methods"
    Public Sub New()

    End Sub

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKResourceCategoryViewModel)
        Get
            ' A 36-character filter with "-" at index 8 has the shape of a Guid string. It selects
            ' the item whose ID string equals it exactly, with no archive rule or count limit.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                'ListItem ID
                Return (From x In VMLK Where x.ID.ToString = LKFilter)
            Else
                Try
                    If VMLK Is Nothing Then Return Nothing
                    ' A list already filtered by the base class takes priority, but the archive
                    ' rule and the LookupTakeNo cap still apply to it.
                    Dim v = CType(GetFilteredLKList, IEnumerable(Of LKResourceCategoryViewModel))
                    If v IsNot Nothing Then
                        If XperiosViewModel.IncludeArchive Then
                            Return v.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return (From x In v Where x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    Else
                        If XperiosViewModel.IncludeArchive Then
                            ' Otherwise the filter is a case-insensitive description prefix: with
                            ' LKFilter "sh", the description "Sheet Music" matches once both are
                            ' lowered.
                            Return (From x In VMLK Where x.ResourceCategoryDsc.ToLower.StartsWith(LKFilter.ToLower())).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return (From x In VMLK Where x.Archive = False AndAlso x.ResourceCategoryDsc.ToLower.StartsWith(LKFilter.ToLower())).Take(XperiosViewModel.LookupTakeNo)
                        End If

                    End If
                Catch ex As Exception
                    ' Any exception while building the query yields Nothing instead of
                    ' propagating.
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    Private _vmLK As ObservableCollection(Of LKResourceCategoryViewModel)
    'Use with copy of db data
    Public Property VMLK As ObservableCollection(Of LKResourceCategoryViewModel)
        Get
            Return Me._vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKResourceCategoryViewModel))
            ' The handler moves from the old collection to the new one, so only the current list
            ' raises ListChanged.
            If (Not _vmLK Is Nothing) Then
                RemoveHandler _vmLK.CollectionChanged, AddressOf ListChanged
            End If
            Me._vmLK = value
            If (Not _vmLK Is Nothing) Then
                AddHandler _vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Only the first item with this ID is refreshed, and no match does nothing.
        Dim Item = (From x In VMLK Where x.ID = ID).FirstOrDefault
        If Item IsNot Nothing Then Item.LookupChanged("")
    End Sub

#End Region

#Region "Lookup Data"

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        'open proxy session
        Dim l = Await New ResourceCategoryProxy().ResourceCategoryLookupAsync(Predicate)

        If Not l.Success Then
            ' A failed load still installs an empty list, so VMLK is not Nothing after any
            ' completed load.
            VMLK = New ObservableCollection(Of LKResourceCategoryViewModel)
        Else
            'clear list
            VMLK = New ObservableCollection(Of LKResourceCategoryViewModel)
            For Each i In l.ModelList
                ' ParentCollection links each item back to this collection.
                VMLK.Add(New LKResourceCategoryViewModel With {.LKResourceCategoryModel = i, .ParentCollection = Me})
            Next
        End If
        ' An index of -1 tells SetSelectedAsync to pick the first shown item of the filtered view.
        If (AutoSelect AndAlso VMLK.Count > 0) Then Await SetSelectedAsync(-1)

        'trigger collection changed
        RaisePropertyChanged("VMFilteredLK")
        Return l
    End Function

#End Region

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        ' Exceptions, such as those raised when VMFilteredLK returns Nothing, are caught and
        ' ignored.
        Try
            If Index = -1 Then
                ' With -1, the first filtered item whose ShowItem is True is chosen, or Nothing
                ' when there is none.
                Await SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.ShowItem = True).FirstOrDefault)
            Else
                Await SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
            End If
        Catch ex As Exception

        End Try
    End Function
End Class
