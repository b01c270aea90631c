' Backs a lookup list of academic year terms: it loads term models from the AcademicYearTermProxy,
' wraps each in a view model, and exposes a filtered, size-capped view for binding.
' LoadLookupItemsAsync replaces vmLK, re-announces vmFilteredLK, and then calls SetSelected to
' pick a default. Both vmFilteredLK and SetSelected read the same archive flag and take limit from
' EnsembleViewModel, so the selection always comes from the list that is shown.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

Public Class LKAcademicYearTermViewModelCollection

    Inherits LKBaseViewModelCollection

#Region "Constructor"

#End Region

#Region "Properties"


    ''' <summary>
    ''' Returns Nothing when no list is loaded or when filtering throws. Archived items are kept
    ''' only if EnsembleViewModel.IncludeArchive is set, and at most LookupTakeNo items are
    ''' returned.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK() As IEnumerable(Of LKAcademicYearTermViewModel)
        Get
            Dim _Result As IEnumerable(Of LKAcademicYearTermViewModel)

            If vmLK Is Nothing Then
                Return Nothing
            End If

            Try
                Dim filterdItems As IEnumerable(Of LKAcademicYearTermViewModel) = GetFilteredLKList()

                ' When GetFilteredLKList gives Nothing, the code falls back to a case-insensitive
                ' prefix match on the description. For example, an LKFilter of "Fa" matches "fall
                ' term".
                If filterdItems IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return filterdItems.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return filterdItems.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    If EnsembleViewModel.IncludeArchive Then
                        Return vmLK.Where(Function(x) (x.AcademicYearTermDsc.ToLower.StartsWith(LKFilter.ToLower))).Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) (x.AcademicYearTermDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False)).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                _Result = Nothing
            End Try

            Return _Result
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKAcademicYearTermViewModel)
    Public Property vmLK() As ObservableCollection(Of LKAcademicYearTermViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKAcademicYearTermViewModel))
            ' The CollectionChanged handler moves from the old collection to the new one, so a
            ' replaced collection no longer raises ListChanged.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property

#End Region

#Region "Methods"


    Private Sub ListChanged(sender As Object, e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' The ID is matched against the full vmLK list, not the filtered one.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' An ID that is not in vmLK is ignored.
        vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub


    ''' <summary>
    ''' An Index of -1 picks the first visible, non-archived item. Any other index is a position in
    ''' the filtered sequence, not in vmLK.
    ''' </summary>
    Public Sub SetSelected(ByVal Index As Integer)

        Dim _Filtered As IEnumerable(Of LKAcademicYearTermViewModel) = vmFilteredLK

        If _Filtered Is Nothing Then
            CurrentLKModel = Nothing
        ElseIf Index = -1 Then
            CurrentLKModel = _Filtered.Where(Function(x) (x.ShowItem) And Not x.Archive).FirstOrDefault
        Else
            CurrentLKModel = _Filtered(Index)
        End If

    End Sub


#Region "Async Methods"


#Region "Get Methods"

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim _AcademicYearTermProxy As New AcademicYearTermProxy
        Dim _ServerReplyContext = Await _AcademicYearTermProxy.AcademicYearTermLookupAsync(Predicate, UseMaster)

        If Not _ServerReplyContext.Success Then
            ' A failed reply still leaves an empty, non-null collection, so the Count check below
            ' and later reads of vmLK do not fail.
            vmLK = New ObservableCollection(Of LKAcademicYearTermViewModel)
        Else

            vmLK = New ObservableCollection(Of viewmodels.LKAcademicYearTermViewModel)

            For Each _model As Tortenix.Models.LKAcademicYearTermModel In _ServerReplyContext.ModelList

                Dim _LKAcademicYearTermViewModel = New viewmodels.LKAcademicYearTermViewModel

                _LKAcademicYearTermViewModel.LKAcademicYearTermModel = _model
                ' Setting ParentCollection gives each item a reference back to this collection.
                _LKAcademicYearTermViewModel.ParentCollection = Me

                vmLK.Add(_LKAcademicYearTermViewModel)
            Next

        End If

        ' vmFilteredLK has no setter, so bindings only re-read it when this change notice is
        ' raised.
        RaisePropertyChanged("vmFilteredLK")

        If vmLK.Count > 0 Then
            SetSelected(Index:=-1)
        End If

        ' The reply is returned so callers can check Success, because a failure otherwise looks
        ' like an empty list.
        Return _ServerReplyContext
    End Function
#End Region

#End Region

#End Region

End Class
