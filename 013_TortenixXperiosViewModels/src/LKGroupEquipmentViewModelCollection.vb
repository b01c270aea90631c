' Holds the group-equipment lookup list and exposes a filtered, size-limited view of it for a
' lookup control. LoadLookupItemsAsync replaces VMLK with view models built from proxy results,
' each linked back through ParentCollection. It then optionally auto-selects an item and raises
' VMFilteredLK so bindings query again. VMFilteredLK is recomputed on every read from VMLK,
' LKFilter and the XperiosViewModel settings.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class LKGroupEquipmentViewModelCollection
    Inherits LKBaseViewModelCollection

    Public Sub New()

    End Sub

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKGroupEquipmentViewModel)
        Get
            Dim filterID As Guid
            ' A filter counts as an ID only if it is 36 characters long, has a hyphen at index 8,
            ' and parses as a GUID. For example, a text with those properties gets an exact ID
            ' match instead of a prefix match.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" AndAlso Guid.TryParse(LKFilter, filterID) Then 'search for an ID
                ' This branch skips the archive filter and the LookupTakeNo limit. A filter that is
                ' not a valid GUID takes the description match below.
                Return VMLK.Where(Function(x) x.ID = filterID)
            Else
                Try
                    ' A missing list yields Nothing rather than an empty sequence.
                    If VMLK Is Nothing Then Return Nothing
                    ' A list from GetFilteredLKList takes precedence. When it returns Nothing,
                    ' descriptions are matched by case-insensitive prefix, so "dr" matches "Drill"
                    ' but not "Hand drill".
                    Dim f As IEnumerable(Of LKGroupEquipmentViewModel) = GetFilteredLKList()
                    If f IsNot Nothing Then
                        If XperiosViewModel.IncludeArchive Then
                            Return f.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return f.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    Else
                        If XperiosViewModel.IncludeArchive Then
                            Return VMLK.Where(Function(x) x.GroupEquipmentDsc.ToLower().StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return VMLK.Where(Function(x) x.GroupEquipmentDsc.ToLower().StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If
                Catch ex As Exception
                    ' Where and Take are deferred, so only exceptions raised while building the
                    ' query land here. Exceptions thrown later, while a caller enumerates the
                    ' result, are not caught.
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    Dim m_vmLK As ObservableCollection(Of LKGroupEquipmentViewModel)
    ''' <summary>
    ''' The setter moves the CollectionChanged subscription from the old collection to the new one,
    ''' so a replaced list stops calling ListChanged.
    ''' </summary>
    Public Property VMLK As ObservableCollection(Of LKGroupEquipmentViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKGroupEquipmentViewModel))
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
        ' The null-conditional operator makes this a no-op while VMLK is unset. Only the first
        ' item with a matching ID is refreshed.
        Dim vm = Me.VMLK?.Where(Function(x) x.ID = ID).FirstOrDefault
        If vm IsNot Nothing Then vm.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim RC = Await New DataProxy.GroupEquipmentProxy().GroupEquipmentLookupAsync(Predicate)

        ' On failure the list is still replaced with an empty collection, which drops stale items,
        ' and the failed RC is returned unchanged.
        If Not RC.Success Then
            VMLK = New ObservableCollection(Of LKGroupEquipmentViewModel)
        Else
            VMLK = New ObservableCollection(Of LKGroupEquipmentViewModel)
            For Each LK In RC.ModelList
                VMLK.Add(New LKGroupEquipmentViewModel With {.LKGroupEquipmentModel = LK, .ParentCollection = Me})
            Next
        End If

        ' Auto-selection runs only when AutoSelect is set and at least one item was loaded.
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        End If

        RaisePropertyChanged("VMFilteredLK")

        Return RC
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' An index of -1 picks the first filtered item that has ShowItem set and is not
            ' archived. Any other index is a position within VMFilteredLK, and an out-of-range
            ' index selects Nothing.
            Await SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.ShowItem And x.Archive = False).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(Me.VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function
End Class
