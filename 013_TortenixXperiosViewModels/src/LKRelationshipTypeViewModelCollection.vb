' Keeps the master list of relationship-type view models in VMLK and exposes a filtered, capped
' view of it in VMFilteredLK for lookup controls. LoadLookupItemsAsync replaces VMLK with items
' wrapped from the server reply, may auto-select, then announces VMFilteredLK so bindings re-read
' it. Filtering depends on the shared LKFilter text and on XperiosViewModel.IncludeArchive and
' LookupTakeNo. SetSelectedAsync picks by position in that filtered view.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Public Class LKRelationshipTypeViewModelCollection
    Inherits LKBaseViewModelCollection
    ''' <summary>
    ''' Access to the VMLK ObservableCollection
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKRelationshipTypeViewModel)
        Get
            'Specific Handling if we are waiting for a GUID...
            If (LKFilter.Length = 36) AndAlso (LKFilter.Substring(8, 1) = "-") Then
                ' A 36-character filter with a hyphen at index 8 has the shape of a Guid's default
                ' string, so it is compared exactly with each ID, with no archive filter or Take
                ' limit; Guid.ToString yields lowercase hex, so only a lowercase filter matches.
                Return VMLK.Where(Function(x) (x.ID.ToString = LKFilter))
            End If

            Try
                ' With no list loaded yet, bindings get Nothing instead of a sequence.
                If VMLK Is Nothing Then Return Nothing

                'The above filter or not depending on if we are filtering on an empty stirng1
                Dim myLK As IEnumerable(Of LKRelationshipTypeViewModel) = GetFilteredLKList()

                If myLK IsNot Nothing Then
                    If XperiosViewModel.IncludeArchive Then
                        ' Take caps the ordered result, e.g. with LookupTakeNo 20 and 30 matches
                        ' only the first 20 by Position and description come back.
                        Return myLK.Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return myLK.Where(Function(x) (x.Archive = False)).Take(XperiosViewModel.LookupTakeNo)
                    End If

                Else
                    If XperiosViewModel.IncludeArchive Then
                        Return VMLK.Where(Function(x) (x.RelationshipTypeDsc.ToLower.StartsWith(LKFilter.ToLower))).Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return VMLK.Where(Function(x) (x.RelationshipTypeDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso (x.Archive = False))).Take(XperiosViewModel.LookupTakeNo)
                    End If

                End If

            Catch ex As System.Exception

                ' Where and Take are deferred, so only errors raised while building the query end
                ' here; errors during later enumeration surface at the caller.
                Return Nothing
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Master list of LK
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKRelationshipTypeViewModel)
    Public Property VMLK() As ObservableCollection(Of LKRelationshipTypeViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKRelationshipTypeViewModel))

            If Not m_vmLK Is Nothing Then
                ' The handler is detached from the old collection before it is replaced, so the
                ' discarded list no longer reports to this object.
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            m_vmLK = value

            If Not m_vmLK Is Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged

            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
        Dim myItem As LKRelationshipTypeViewModel = VMLK.Where(Function(x) (x.ID = ID)).FirstOrDefault
        ' Only the first item with the matching ID is notified; an unknown ID does nothing.
        If myItem IsNot Nothing Then myItem.LookupChanged("")
    End Sub

    Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)
        If XperiosViewModel.IncludeArchive Then
            ' Matching is a case-insensitive prefix test, and an empty LKFilter matches every item
            ' because any string starts with "". Results sort by Position, then description, e.g.
            ' (1, Mother), (1, Father), (2, Aunt) become Father, Mother, Aunt.
            Return VMLK.Where(Function(x) (x.RelationshipTypeDsc.ToLower.StartsWith(LKFilter.ToLower))).OrderBy(Function(x) x.Position).ThenBy(Function(x) x.RelationshipTypeDsc)
        Else
            Return VMLK.Where(Function(x) (x.RelationshipTypeDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso (x.Archive = False))).OrderBy(Function(x) x.Position).ThenBy(Function(x) x.RelationshipTypeDsc)
        End If

    End Function

    Public Overrides async Function SetSelectedAsync(Index As Integer) As Task
        ' -1 selects the item whose ID is Guid.Empty in the filtered view, or Nothing if there is
        ' none; other indexes count positions in VMFilteredLK, not in VMLK.
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) (x.ID = Guid.Empty)).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function

    ''' <summary>
    ''' Get all the LK items from the server
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim myResult As ServerLKModelListReplyContext(Of LKRelationshipTypeModel)
        Dim myLK As LKRelationshipTypeModel
        myResult = Await New RelationshipTypeProxy().RelationshipTypeLookupAsync(Predicate)

        ' Even on failure VMLK is replaced with an empty list, so earlier items are dropped.
        If Not myResult.Success Then
            'If we have some opther handling... we can do it here.
            VMLK = New ObservableCollection(Of LKRelationshipTypeViewModel)()
        Else
            VMLK = New ObservableCollection(Of LKRelationshipTypeViewModel)()
            For Each myLK In myResult.ModelList
                VMLK.Add(New LKRelationshipTypeViewModel With {.LKRelationshipTypeModel = myLK, .ParentCollection = Me})
            Next

        End If

        'Autoselect ??
        If AutoSelect AndAlso VMLK.Count > 0 Then
            ' Auto-selection runs only when something was loaded, and before VMFilteredLK is
            ' announced.
            Await SetSelectedAsync(-1)
        End If

        RaisePropertyChanged("VMFilteredLK")

        'Return a reply...
        Return myResult
    End Function

End Class
