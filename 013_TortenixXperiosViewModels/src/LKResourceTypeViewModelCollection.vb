' Holds the lookup list of resource types as view models and serves a filtered, size-limited slice
' of it for selection. LoadLookupItemsAsync replaces the whole list from the server proxy,
' optionally selects the first shown item, and then announces VMFilteredLK so bound views re-query
' it. VMFilteredLK filters by exact ID, by a base-class filter, or by name prefix, honouring the
' archive setting and the take limit from XperiosViewModel. SetSelectedAsync picks an item by its
' position in that filtered result.
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKResourceTypeViewModelCollection
    Inherits LKBaseViewModelCollection

#Region "Properties"

    Private m_vmLK As ObservableCollection(Of LKResourceTypeViewModel)
    Public Property VMLK As ObservableCollection(Of LKResourceTypeViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKResourceTypeViewModel))

            ' The handler is detached from the old collection before the swap, so a replaced list
            ' no longer calls back into this object, and attached to the new one afterwards.
            ' Nothing is accepted and leaves no subscription.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf ListChanged)
            End If
            m_vmLK = value

            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf ListChanged)
            End If

            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKResourceTypeViewModel) 'OK
        Get
            ' A 36-character filter with a hyphen at position 8 has the layout of a hyphenated
            ' GUID, so it is matched against item IDs instead of names.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) x.ID = Guid.Parse(LKFilter))
            End If
            Try
                If VMLK Is Nothing Then Return Nothing

                ' A non-Nothing result from the base class's GetFilteredLKList takes precedence
                ' over the prefix search below.
                Dim ResultList = CType(GetFilteredLKList(), IEnumerable(Of LKResourceTypeViewModel))
                If ResultList IsNot Nothing Then
                    If XperiosViewModel.IncludeArchive Then
                        Return ResultList.Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return ResultList.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                    End If
                End If

                If XperiosViewModel.IncludeArchive Then
                    ' Case-insensitive prefix match on the description; for example, filter "Dr"
                    ' keeps "Drill" but not "Hand drill". At most LookupTakeNo items are returned.
                    Return VMLK.Where(Function(x) x.ResourceTypeDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                Else
                    Return VMLK.Where(Function(x) x.Archive = False AndAlso x.ResourceTypeDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                End If
            Catch ex As Exception
                ' Any exception during filtering yields Nothing rather than propagating to the
                ' binding.
                Return Nothing
            End Try
        End Get
    End Property

#End Region

#Region "Methodes"

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid) 'OK
        ' Only the first item with this ID is refreshed, and the null-conditional call makes an
        ' unknown ID a no-op.
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault()?.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext) 'OK

        Dim _proxy As New Tortenix.Xperios.DataProxy.ResourceTypeProxy
        Dim LKResult = Await _proxy.ResourceTypeLookupAsync(Predicate)
        If Not LKResult.Success Then
            ' A failed load still installs an empty list, so VMLK is never left Nothing after this
            ' method.
            Me.VMLK = New ObservableCollection(Of LKResourceTypeViewModel)
        Else
            Me.VMLK = New ObservableCollection(Of LKResourceTypeViewModel)
            For Each LKItem In LKResult.ModelList
                ' Each item gets a back-reference to this collection through ParentCollection.
                Me.VMLK.Add(New LKResourceTypeViewModel With {
                            .LKResourceTypeModel = LKItem, .ParentCollection = Me})
            Next
        End If

        If Me.AutoSelect AndAlso VMLK.Count > 0 Then
            ' Passing -1 asks SetSelectedAsync for the first shown item in the filtered list.
            Await SetSelectedAsync(-1)
        End If

        Call RaisePropertyChanged("VMFilteredLK")
        Return LKResult
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task 'OK

        '*** SET ***
        If Index = -1 Then
            ' Index refers to a position in VMFilteredLK, not in VMLK. A value of -1 selects the
            ' first item whose ShowItem is True, or Nothing if there is none.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem = True).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function

#End Region

End Class
