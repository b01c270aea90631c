' Holds the export lookup list and the filtered view a lookup control binds to.
' LoadLookupItemsAsync fetches models through ExportProxy, wraps each in an LKExportViewModel that
' points back to this collection, and replaces VMLK. VMFilteredLK is recomputed on every read from
' LKFilter, the archive setting and the take limit, and SetSelectedAsync picks from that filtered
' sequence by index.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class LKExportViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' Backing field for VMLK; assign through the property so the CollectionChanged handler moves
    ''' to the new list.
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKExportViewModel)

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKExportViewModel)
        Get
            ' A 36-character filter with a dash at position 9 is matched as a prefix of the ID,
            ' with no archive filter and no take limit.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                'search for a full or part ID match
                VMFilteredLK = VMLK.Where(Function(x) x.ID.ToString.ToLower.StartsWith(LKFilter.ToLower))
                ' In a Visual Basic getter, assigning to the property name sets the return value,
                ' so Exit Property returns the ID match.
                Exit Property
            End If

            Try
                If VMLK Is Nothing Then
                    Return Nothing
                End If

                ' A non-Nothing result from GetFilteredLKList replaces the description match.
                ' Either way, archived items are dropped unless IncludeArchive is set, and at most
                ' LookupTakeNo items are returned.
                Dim findLKs As IEnumerable(Of LKExportViewModel) = GetFilteredLKList()
                If findLKs IsNot Nothing Then
                    If XperiosViewModel.IncludeArchive Then
                        VMFilteredLK = findLKs.Take(XperiosViewModel.LookupTakeNo)
                    Else
                        VMFilteredLK = (From lk In findLKs.Where(Function(x) x.Archive = False) Take XperiosViewModel.LookupTakeNo)
                    End If
                Else
                    If XperiosViewModel.IncludeArchive Then
                        ' The description match is a case-insensitive prefix test: the filter "cs"
                        ' matches "CSV daily" but not "Daily CSV".
                        VMFilteredLK = (From lk In VMLK.Where(Function(x) x.ExportDsc.ToLower.StartsWith(LKFilter.ToLower)) Take XperiosViewModel.LookupTakeNo)
                    Else
                        VMFilteredLK = (From lk In VMLK.Where(Function(x) x.ExportDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False) Take XperiosViewModel.LookupTakeNo)
                    End If
                End If

            Catch ex As Exception
                ' Any exception while filtering yields Nothing instead of propagating to the
                ' binding.
                VMFilteredLK = Nothing
            End Try

        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKExportViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKExportViewModel))
            ' The handler is detached from the old list before attaching to the new one, so a
            ' replaced list no longer calls ListChanged.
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

    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
        'changes have been made an item in the collection.. need to update the displayName
        Dim lkItem = (From cmpy In VMLK.Where(Function(x) x.ID = ID)).FirstOrDefault
        lkItem.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim cmpyProxy As New ExportProxy
        Dim response = Await cmpyProxy.ExportLookupAsync(Predicate)

        ' A failed reply still leaves an empty, non-Nothing VMLK, and the reply is returned for
        ' the caller to inspect.
        If Not response.Success Then
            VMLK = New ObservableCollection(Of LKExportViewModel)
        Else
            VMLK = New ObservableCollection(Of LKExportViewModel)
            For Each item In response.ModelList
                VMLK.Add(New LKExportViewModel With {.LKExportModel = item, .ParentCollection = Me})
            Next
        End If

        ' With AutoSelect, -1 asks SetSelectedAsync for the first non-archived item of the
        ' filtered view. This runs before the VMFilteredLK change notification is raised.
        If AutoSelect Then
            If VMLK.Count > 0 Then
                Await Me.SetSelectedAsync(Index:=-1)
            End If
        End If

        RaisePropertyChanged("VMFilteredLK")
        Return response

    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

        'The Index passed is the Index in the VMFilteredLK collection.. 
        If Index = -1 Then
            ' Gives Nothing when every filtered item is archived. Likewise, ElementAtOrDefault
            ' gives Nothing for an index outside the filtered sequence.
            Await Me.SetCurrentLKViewModelAsync((From lk In VMFilteredLK.Where(Function(x) x.Archive = False)).FirstOrDefault)
        Else
            Await Me.SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If

    End Function

End Class
