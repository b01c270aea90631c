' Holds the pay scale point lookup view models loaded through PayScalePointProxy and exposes a
' filtered sequence of them for selection. LoadLookupItemsAsync replaces VMLK with a freshly built
' collection, optionally selects an item, then raises a change notice for VMFilteredLK so bindings
' read it again. VMFilteredLK relies on the inherited LKFilter and GetFilteredLKList.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports System.ComponentModel
Imports System.Collections.ObjectModel

Public Class LKPayScalePointViewModelCollection : Inherits LKBaseViewModelCollection

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKPayScalePointViewModel)
        Get
            ' A 36-character filter with "-" at index 8 has the layout of a Guid string; the
            ' filter text is then not matched, and only non-archived items are returned.
            If VMLK IsNot Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(pcm) pcm.Archive = False)
            End If
            Try
                If VMLK Is Nothing Then Return Nothing
                ' A Nothing result from the inherited filter falls back to the whole VMLK, and any
                ' exception yields Nothing.
                Dim filteredList As IEnumerable(Of LKPayScalePointViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKPayScalePointViewModel))
                If filteredList IsNot Nothing Then Return filteredList
                Return VMLK
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKPayScalePointViewModel)
    Public Property VMLK() As ObservableCollection(Of LKPayScalePointViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKPayScalePointViewModel))
            ' The handler is detached from the old collection before the swap, so a replaced
            ' collection no longer reaches ListChanged.
            If (m_vmLK IsNot Nothing) Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            m_vmLK = value

            If (m_vmLK IsNot Nothing) Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' When no item has this ID, nothing is refreshed.
        Dim lkItem As LKPayScalePointViewModel = VMLK.Where(Function(l) l.ID = ID).FirstOrDefault()
        If lkItem IsNot Nothing Then lkItem.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim srv = Await New PayScalePointProxy().PayScalePointLookupAsync(Predicate)
        ' A failed reply still leaves VMLK as an empty collection rather than Nothing, and the
        ' reply is returned for the caller to inspect.
        If srv.Success = False Then
            VMLK = New ObservableCollection(Of LKPayScalePointViewModel)
        Else
            VMLK = New ObservableCollection(Of LKPayScalePointViewModel)
            For Each model In srv.ModelList
                VMLK.Add(New LKPayScalePointViewModel() With {.LKPayScalePointModel = model, .ParentCollection = Me})
            Next
        End If
        If AutoSelect = True Then
            If VMLK.Count > 0 Then Await SetSelectedAsync(-1)
        End If
        RaisePropertyChanged("VMFilteredLK")
        Return srv
    End Function
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' Index -1 picks the first shown, non-archived item in the filtered sequence; when
            ' none matches, Nothing is passed on.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault())
        Else
            ' The index counts positions in VMFilteredLK, not in VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function
End Class
