' Holds SLA lookup view models fetched through SLAProxy and exposes a filtered sequence of them
' for binding and selection. LoadLookupItemsAsync replaces the whole collection on each load, then
' may auto-select an entry and announce that the filtered view changed. The VMLK setter moves the
' CollectionChanged subscription to each newly assigned collection. Selection reads through
' VMFilteredLK, so positions refer to the filtered sequence rather than VMLK.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Public Class LKSLAViewModelCollection
    Inherits LKBaseViewModelCollection
    Public Sub New()
        MyBase.New()
    End Sub
    Private m_vmLK As ObservableCollection(Of LKSLAViewModel)
    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKSLAViewModel)
        Get
            ' A 36-character filter with a dash at index 8 is read as identifier text and matched
            ' exactly against the ID instead of the text filter.
            If (Me.LKFilter.Length = 36) AndAlso (Me.LKFilter.Substring(8, 1) = "-") Then
                Return Me.VMLK.Where(Function(l) l.ID = Guid.Parse(Me.LKFilter))
            End If
            Try
                If (Me.VMLK Is Nothing) Then Return Nothing
                ' When the base filter yields Nothing the unfiltered VMLK is returned instead, and
                ' any exception here yields Nothing.
                Dim fList As IEnumerable(Of LKSLAViewModel) = CType(Me.GetFilteredLKList(), IEnumerable(Of LKSLAViewModel))
                If (fList IsNot Nothing) Then Return fList
                Return Me.VMLK
            Catch ex As System.Exception
                Return Nothing
            End Try
        End Get
    End Property
    Public Property VMLK() As ObservableCollection(Of LKSLAViewModel)
        Get
            Return Me.m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKSLAViewModel))
            ' Detaching first stops a replaced collection from still calling ListChanged.
            If (Me.m_vmLK IsNot Nothing) Then RemoveHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            Me.m_vmLK = value
            If (Me.m_vmLK IsNot Nothing) Then AddHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            Me.RaisePropertyChanged("VMLK")
        End Set
    End Property
    Private Sub ListChanged(sender As Object, e As System.EventArgs)
    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Matches on the wrapped model's ID.
        Dim LKvm = Me.VMLK.Where(Function(d) d.LKSLAModel.ID = ID).FirstOrDefault
        LKvm.LookupChanged("")
    End Sub
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim s = Await New SLAProxy().SLALookupAsync(Predicate)
        If s.Success Then
            Me.VMLK = New ObservableCollection(Of LKSLAViewModel)
            For Each m In s.ModelList
                Me.VMLK.Add(New LKSLAViewModel With {.LKSLAModel = m, .ParentCollection = Me})
            Next
        Else
            ' A failed reply still leaves an empty collection rather than the previous items.
            Me.VMLK = New ObservableCollection(Of LKSLAViewModel)
        End If
        If (Me.AutoSelect) AndAlso (Me.VMLK.Count > 0) Then Await Me.SetSelectedAsync(-1)
        ' Raised after VMLK is replaced so bindings re-read the filtered view.
        Me.RaisePropertyChanged("VMFilteredLK")
        Return s
    End Function
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If (Index = -1) Then
            ' Index -1 picks the first filtered entry whose Archive flag is not True; with no such
            ' entry Nothing is passed on.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(D) (Not D.LKSLAModel.Archive = True)).FirstOrDefault)
        Else
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
        End If
    End Function
End Class
