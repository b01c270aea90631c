' Holds the register key view models loaded for a lookup and exposes a filtered, size-limited view
' of them for binding and selection. LoadLookupItemsAsync replaces VMLK from the data proxy and
' links each item back to this collection. It then may auto-select an item, and finally announces
' VMFilteredLK. VMFilteredLK is recomputed on every read from LKFilter,
' XperiosViewModel.IncludeArchive and XperiosViewModel.LookupTakeNo. SetSelectedAsync picks from
' that filtered view, so indexes refer to filtered positions, not positions in VMLK.
Imports Tortenix.Xperios.Core
Imports System.Collections.ObjectModel

Public Class LKRegisterKeyViewModelCollection
    Inherits LKBaseViewModelCollection

    Public Sub New()
        MyBase.New
    End Sub

    '** Private Members
    Private m_vmLK As ObservableCollection(Of LKRegisterKeyViewModel)

    '** Public Properties
    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKRegisterKeyViewModel)
        Get
            ' A filter that is 36 characters long with "-" at index 8, as in a Guid's text form,
            ' takes this branch. It does a description prefix match with no archive check and no
            ' LookupTakeNo limit.
            If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" AndAlso Me.VMLK IsNot Nothing Then
                Return VMLK.Where(Function(x) x.RegisterKeyDsc.ToLower.StartsWith(LKFilter.ToLower))
            Else
                Try
                    If Me.VMLK Is Nothing Then Return Nothing
                    Dim filteredList As IEnumerable(Of LKRegisterKeyViewModel) = GetFilteredLKList()
                    If filteredList IsNot Nothing Then
                        ' A list from GetFilteredLKList takes priority over the text match and
                        ' gets the same archive rule and take limit.
                        If XperiosViewModel.IncludeArchive Then Return filteredList.Take(XperiosViewModel.LookupTakeNo) Else Return filteredList.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                    Else
                        ' The two cases match differently. With archive included, descriptions
                        ' must start with the filter; without it, they only need to contain it.
                        ' With filter "key", "Main key" matches only when archived items are
                        ' excluded.
                        If XperiosViewModel.IncludeArchive Then Return VMLK.Where(Function(x) x.RegisterKeyDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo) Else Return VMLK.Where(Function(x) Not x.Archive AndAlso x.RegisterKeyDsc.ToLower.Contains(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                    End If
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        End Get
    End Property
    ''' <summary>
    ''' The setter moves the CollectionChanged subscription from the old list to the new one, so
    ''' only the current list stays attached to ListChanged.
    ''' </summary>
    Public Property VMLK() As ObservableCollection(Of LKRegisterKeyViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKRegisterKeyViewModel))
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged(NameOf(VMLK))
        End Set
    End Property

    '** Handles when a list is modified
    Private Sub ListChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    '** Updates real time pub sub events for correct item lookup
    Public Overrides Sub RefreshModifiedItem(ByVal ID As System.Guid)

        ' The first item whose ID matches is told to refresh; if there is no match, nothing
        ' happens.
        Dim vmRegisterKey As LKRegisterKeyViewModel = (From RegisterKey As LKRegisterKeyViewModel In Me.VMLK Where RegisterKey.ID = ID).FirstOrDefault
        If vmRegisterKey IsNot Nothing Then vmRegisterKey.LookupChanged("")

    End Sub

    '** Initial Load and Filter Changes
    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "") As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim dataLookup As Tortenix.Xperios.Core.ServerLKModelListReplyContext(Of Tortenix.Xperios.Models.LKRegisterKeyModel)
        dataLookup = Await New DataProxy.RegisterKeyProxy().RegisterKeyLookupAsync(Predicate)

        ' Even on failure VMLK becomes a new empty collection, so it is non-Nothing after any
        ' finished load. The failed reply is still returned to the caller.
        If Not dataLookup.Success Then
            Me.VMLK = New ObservableCollection(Of LKRegisterKeyViewModel)
        Else
            '** Load the view models
            Me.VMLK = New ObservableCollection(Of LKRegisterKeyViewModel)
            For Each model As Tortenix.Xperios.Models.LKRegisterKeyModel In dataLookup.ModelList
                ' ParentCollection links each item back here as it is created from a model in the
                ' server's list order.
                Me.VMLK.Add(New LKRegisterKeyViewModel With {.LKRegisterKeyModel = model, .ParentCollection = Me})
            Next
        End If

        ' Auto-select only runs when something loaded. -1 selects the item flagged IsCurrent.
        If Me.AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        End If

        ' VMFilteredLK is computed, so it is announced by hand after VMLK and any selection are in
        ' place.
        RaisePropertyChanged(NameOf(VMFilteredLK))
        Return dataLookup

    End Function

    '** Set the currently selected ViewModel
    Public Overrides Async Function SetSelectedAsync(ByVal Index As Integer) As Task
        ' -1 selects the first filtered item with IsCurrent set, or passes Nothing if none is.
        ' Other values index the filtered, take-limited sequence through VB's query indexer, which
        ' yields Nothing past the end.
        If Index = -1 Then
            Await Me.SetCurrentLKViewModelAsync((From LK In Me.VMFilteredLK Where LK.IsCurrent).FirstOrDefault)
        Else
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
        End If
    End Function

End Class
