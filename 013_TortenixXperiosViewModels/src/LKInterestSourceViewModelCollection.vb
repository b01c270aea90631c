' Holds the lookup list of interest-source view models and a filtered view of it for a lookup
' control. LoadLookupItemsAsync replaces the whole list from the proxy and links each item back to
' this collection. It may then auto-select an entry, and it raises a change for VMFilteredLK so
' bindings re-query. VMFilteredLK is recomputed on each read from LKFilter and the
' XperiosViewModel archive and take-count settings. SetSelectedAsync picks from that filtered
' sequence, so an index refers to a filtered position and not a VMLK position.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKInterestSourceViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' Backing field for VMLK; replace it only through that property so the CollectionChanged
    ''' handler moves with the list.
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKInterestSourceViewModel)

#Region "Constructors..."

#End Region
    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKInterestSourceViewModel)
        Get
            Dim lccurrentList As IEnumerable(Of LKInterestSourceViewModel)

            ' Ha a filter egy guid, akkor az azonosító alapján nézzük meg.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                ' A 36-character filter with a dash at position 8 has the shape of GUID text; this
                ' branch matches a case-insensitive ID prefix and applies neither the archive
                ' filter nor the take limit.
                Return VMLK.Where(Function(x) x.ID.ToString.StartsWith(LKFilter, StringComparison.OrdinalIgnoreCase))
            End If

            Try
                If VMLK Is Nothing Then
                    Return Nothing
                End If

                ' A non-null result from GetFilteredLKList takes precedence over the description
                ' match below.
                lccurrentList = GetFilteredLKList()

                If lccurrentList IsNot Nothing Then
                    If XperiosViewModel.IncludeArchive Then
                        ' Take caps the result at LookupTakeNo items, and archived items are kept
                        ' only when IncludeArchive is set.
                        Return lccurrentList.Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return lccurrentList.Where(Function(x) x.LKInterestSourceModel.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                    End If
                End If

                If XperiosViewModel.IncludeArchive Then
                    ' Fallback case-insensitive prefix match on the description; for example,
                    ' filter "we" matches "Web Form" but not "New Web".
                    Return VMLK.Where(Function(x) x.InterestSourceDsc.ToLower().StartsWith(LKFilter.ToLower())).Take(XperiosViewModel.LookupTakeNo)
                Else
                    Return VMLK.Where(Function(x) x.InterestSourceDsc.ToLower().StartsWith(LKFilter.ToLower()) AndAlso x.LKInterestSourceModel.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                End If

            Catch ex As Exception
                ' Any exception while filtering gives Nothing instead of a partial sequence.
                Return Nothing
            End Try
        End Get
    End Property
    Public Property VMLK() As ObservableCollection(Of LKInterestSourceViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKInterestSourceViewModel))
            ' Detaching from the old list before the swap stops a replaced collection from still
            ' calling ListChanged.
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
    Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        Dim item = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
        item.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim proxy As New InterestSourceProxy
        Dim Reply = Await proxy.InterestSourceLookupAsync(Predicate)

        If Not Reply.Success Then
            ' A failed load leaves an empty list instead of Nothing, and the failed reply is still
            ' returned below.
            VMLK = New ObservableCollection(Of LKInterestSourceViewModel)
        Else
            VMLK = New ObservableCollection(Of LKInterestSourceViewModel)

            For Each itm In Reply.ModelList
                ' ParentCollection gives each item a reference back to this collection.
                VMLK.Add(New LKInterestSourceViewModel With {.LKInterestSourceModel = itm, .ParentCollection = Me})
            Next
        End If

        If AutoSelect AndAlso VMLK.Count > 0 Then
            ' Passing -1 selects the filtered entry whose ID equals Guid.Empty, or Nothing if
            ' there is none.
            Await SetSelectedAsync(-1)
        End If

        ' VMFilteredLK is computed and has no setter, so it must be signalled by hand after the
        ' list is replaced.
        RaisePropertyChanged("VMFilteredLK")

        Return Reply
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ID = Guid.Empty).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function

End Class
