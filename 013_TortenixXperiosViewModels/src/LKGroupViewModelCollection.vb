' Holds group lookup view models loaded through GroupProxy and exposes a filtered view of them for
' display. LoadLookupItemsAsync replaces VMLK with a new collection, which moves the
' CollectionChanged subscription to that collection. It can then reselect the current model
' through SetSelectedAsync(-1), and it announces VMFilteredLK so that views read the filter again.
' VMFilteredLK is recomputed on every read. It matches by GUID, by tag or by name prefix.
Imports System.Collections.ObjectModel
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKGroupViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKGroupViewModel)

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKGroupViewModel)
        Get
            If VMLK Is Nothing Then
                Return Nothing
            End If

            ' A 36-character filter with a hyphen at position 8 that parses as a GUID matches
            ' one entry by exact ID instead of by name.
            Dim FilterID As Guid
            If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" AndAlso Guid.TryParse(Me.LKFilter, FilterID) Then
                Return Me.VMLK.Where(Function(x) x.ID = FilterID)
            End If

            If Me.LKFilter.StartsWith("#") Then
                ' With the filter "#Urgent", the '#' is dropped and the rest is lowercased, so an
                ' entry matches when one of its comma-split Tags equals "urgent" exactly. Tags are
                ' not trimmed, so " urgent" does not match, and no LookupTakeNo cap applies here.
                Return Me.VMLK.Where(Function(x) x.Tags.ToLower.Split(",").Contains(Me.LKFilter.ToLower.Substring(1)))
            End If

            Try
                If VMLK Is Nothing Then
                    Return Nothing
                End If

                ' When this returns Nothing, the name-prefix match over all of VMLK is used
                ' instead.
                Dim FoundLookups As IEnumerable(Of LKGroupViewModel) = GetFilteredLKList()

                If FoundLookups Is Nothing Then
                    If Xperios.ViewModels.XperiosViewModel.IncludeArchive = True Then
                        ' The prefix match ignores case, so the filter "Ab" matches "abcd" but not
                        ' "cab". Take limits the result to LookupTakeNo entries.
                        Return Me.VMLK.Where(Function(x) x.GroupDsc.ToLower.StartsWith(Me.LKFilter.ToLower)).Take(Xperios.ViewModels.XperiosViewModel.LookupTakeNo)
                    Else
                        Return Me.VMLK.Where(Function(x) x.GroupDsc.ToLower.StartsWith(Me.LKFilter.ToLower)).Take(Xperios.ViewModels.XperiosViewModel.LookupTakeNo)
                    End If

                Else
                    If Xperios.ViewModels.XperiosViewModel.IncludeArchive = True Then
                        ' When IncludeArchive is True, the list from GetFilteredLKList is only
                        ' capped, with no prefix test.
                        Return FoundLookups.Take(Xperios.ViewModels.XperiosViewModel.LookupTakeNo)
                    Else
                        Return FoundLookups.Where(Function(x) x.GroupDsc.ToLower.StartsWith(Me.LKFilter.ToLower)).Take(Xperios.ViewModels.XperiosViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                ' Where and Take are deferred, so only errors raised while building the query are
                ' caught here. Errors raised during later enumeration reach the caller.
                Return Nothing
            End Try

        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKGroupViewModel)
        Get
            Return Me.m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKGroupViewModel))
            ' The handler is detached from the old collection so that it no longer calls
            ' ListChanged after the swap.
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
        ' An ID that is not present leaves every item unchanged.
        Dim Item As LKGroupViewModel = Me.VMLK.Where(Function(x) x.ID = ID).FirstOrDefault()
        If Item IsNot Nothing Then
            Item.LookupChanged("")
        End If
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        Dim LKReply = Await New Tortenix.Xperios.DataProxy.GroupProxy().GroupLookupAsync(Predicate)

        If Not LKReply.Success Then
            ' A failed reply still clears the earlier entries by installing an empty collection.
            VMLK = New ObservableCollection(Of LKGroupViewModel)()

        Else
            VMLK = New ObservableCollection(Of LKGroupViewModel)()

            For Each LKE In LKReply.ModelList
                ' Each item gets a back-reference to this collection.
                VMLK.Add(New LKGroupViewModel With {
                    .LKGroupModel = LKE,
                    .ParentCollection = Me
                })
            Next

        End If
        If (AutoSelect AndAlso VMLK.Count > 0) Then
            Await Me.SetSelectedAsync(-1)
        End If

        ' Raised after every load so that bound views pick up the new contents.
        Me.RaisePropertyChanged("VMFilteredLK")
        Return LKReply
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        ' -1 means reselect the entry whose ID equals SelectedLKModel.ID within the filtered view.
        ' If the filter hides that entry, Nothing is passed on.
        If Index = -1 Then
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.ID = Me.SelectedLKModel.ID).FirstOrDefault())
        Else
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
        End If
    End Function
End Class
