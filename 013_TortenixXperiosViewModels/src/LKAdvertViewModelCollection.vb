' Holds advert lookup view models loaded through the advert proxy and exposes a filtered,
' size-limited view of them for selection. LoadLookupItemsAsync replaces VMLK, whose setter moves
' the change handler to the new collection. It then optionally selects an item and raises a change
' notice for VMFilteredLK. VMFilteredLK is recomputed on every read from VMLK, LKFilter and the
' shared XperiosViewModel settings, so SetSelectedAsync works on whatever that read yields.
Imports System.Collections.ObjectModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKAdvertViewModelCollection
    Inherits LKBaseViewModelCollection
    Private m_vmLK As ObservableCollection(Of LKAdvertViewModel)

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKAdvertViewModel)
        Get
            ' A 36-character filter with a hyphen at index 8 has the layout of a Guid string. This
            ' branch prefix-matches it against every item, ignores archive state and LookupTakeNo,
            ' and runs outside the Try.
            If ((LKFilter.Length = 36) AndAlso (LKFilter.Substring(8, 1) = "-")) Then
                Return VMLK.Where(Function(x) x.AdvertDsc.ToLower.StartsWith(LKFilter.ToLower))
            Else
                Try
                    If (VMLK Is Nothing) Then
                        Return Nothing
                    End If

                    ' When GetFilteredLKList returns something, it replaces the description prefix
                    ' match, and only the archive rule and the LookupTakeNo limit are applied to
                    ' it.
                    Dim _filteredSupplier = CType(GetFilteredLKList(), IEnumerable(Of LKAdvertViewModel))

                    If (_filteredSupplier Is Nothing) Then
                        If XperiosViewModel.IncludeArchive Then
                            Return VMLK.Where(Function(x) x.AdvertDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return VMLK.Where(Function(x) (Not x.Archive) AndAlso x.AdvertDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    Else
                        If (XperiosViewModel.IncludeArchive) Then
                            Return _filteredSupplier.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return _filteredSupplier.Where(Function(x) Not (x.Archive)).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If
                Catch ex As Exception
                    ' Any exception while filtering yields Nothing instead of propagating to the
                    ' caller.
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKAdvertViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKAdvertViewModel))
            ' Detaching from the outgoing collection first keeps it from calling ListChanged after
            ' it has been replaced.
            If Not (m_vmLK Is Nothing) Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            m_vmLK = value

            If Not (m_vmLK Is Nothing) Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        VMLK?.Where(Function(x) x.ID = ID).FirstOrDefault()?.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim _rtnValue = Await New AdvertProxy().AdvertLookupAsync(Predicate)

        ' A failed lookup still assigns an empty collection, so VMLK is not Nothing after a load.
        If Not (_rtnValue.Success) Then
            VMLK = New ObservableCollection(Of LKAdvertViewModel)
        Else
            VMLK = New ObservableCollection(Of LKAdvertViewModel)

            For Each advert As LKAdvertModel In _rtnValue.ModelList
                VMLK.Add(New LKAdvertViewModel() With {.LKAdvertModel = advert, .ParentCollection = Me})
            Next
        End If

        If (AutoSelect) AndAlso (VMLK.Count > 0) Then
            Await SetSelectedAsync(-1)
        End If

        RaisePropertyChanged("VMFilteredLK")

        Return _rtnValue
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If (Index = -1) Then
            ' If CurrentLKModel is Nothing, the comparison gives Nothing and If turns that into
            ' False. No item matches, and Nothing is passed on.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) If(x.ID = CurrentLKModel?.ID, False)).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function
End Class
