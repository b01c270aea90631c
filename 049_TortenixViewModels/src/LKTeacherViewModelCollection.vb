' Holds the teacher lookup list and serves a filtered, size-limited view of it for a lookup
' control. LoadLookupItemsAsync rebuilds vmLK from TeacherProxy, with each item pointing back to
' this collection, then announces vmFilteredLK and picks a default selection through SetSelected.
' vmFilteredLK narrows the list by the typed text via GetFilteredLKList. It drops archived
' teachers unless EnsembleViewModel.IncludeArchive is set and caps the result at
' EnsembleViewModel.LookupTakeNo.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy

Public Class LKTeacherViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKTeacherViewModel)

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKTeacherViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            Try
                ' The name-filtered result is narrowed by archive state and materialised with
                ' ToList, so each read of this property yields a fresh snapshot; any exception
                ' while filtering gives Nothing.
                Dim FilteredList As IEnumerable(Of LKTeacherViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKTeacherViewModel))
                If FilteredList IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive Then Return FilteredList.Take(EnsembleViewModel.LookupTakeNo).ToList()
                    Return FilteredList.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo).ToList()
                End If
                If EnsembleViewModel.IncludeArchive Then
                    Return vmLK.Where(Function(x) x.LastName.ToLower().StartsWith(LKFilter.ToLower())).Take(EnsembleViewModel.LookupTakeNo)
                End If
                Return vmLK.Where(Function(x) x.LastName.ToLower().StartsWith(LKFilter.ToLower()) AndAlso Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property vmLK As ObservableCollection(Of LKTeacherViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKTeacherViewModel))
            ' Detaching from the old collection before the swap stops a replaced list from still
            ' raising ListChanged on this object.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub
    Public Sub SetSelected(Index As Integer)
        ' Index -1 asks for a default: the first filtered teacher that is shown and not archived,
        ' or Nothing if none qualifies. Any other Index is a position in the filtered view, not in
        ' vmLK.
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault()
        Else
            CurrentLKModel = vmFilteredLK(Index)
        End If
    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' The null-conditional calls make this do nothing when the list is not loaded or no
        ' teacher has that ID.
        vmLK?.Where(Function(LK) LK.ID = ID).FirstOrDefault()?.LookupChanged("")
    End Sub
    Sub New()
        HelpPopupEnabled = True
    End Sub
    Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)
        ' Text containing a space is split at the first space into first-name and last-name
        ' prefixes, compared case-insensitively. For example, "jo sm" matches FirstName starting
        ' "jo" with LastName starting "sm", and "jo " matches any last name because the second
        ' prefix is empty.
        If LKFilter.Contains(" ") Then
            Dim First As String = LKFilter.Substring(0, LKFilter.IndexOf(" ")).ToLower()
            Dim Last As String = LKFilter.Substring(LKFilter.IndexOf(" ") + 1).ToLower()
            Return vmLK.Where(Function(x) x.FirstName.ToLower().StartsWith(First) And x.LastName.ToLower().StartsWith(Last)).Take(EnsembleViewModel.LookupTakeNo)
        Else
            ' Without a space, the whole text is a last-name prefix.
            Return vmLK.Where(Function(x) x.LastName.ToLower().StartsWith(LKFilter.ToLower())).Take(EnsembleViewModel.LookupTakeNo)
        End If
    End Function
    ''' <summary>
    ''' Returns the same hint for every ControlName.
    ''' </summary>
    Public Overrides Function GetHelpText(ControlName As String) As String
        Return "Start typing the first few characters of the Teachers Last Name or The First few of the First and Last both separated by a space to filter this list."
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim TProxy As New TeacherProxy
        Dim msgT = Await TProxy.TeacherLookupAsync(Predicate, UseMaster)
        ' A failed lookup still replaces vmLK with an empty collection, so earlier teachers are
        ' cleared, and the failed reply is returned to the caller.
        If Not msgT.Success Then
            vmLK = New ObservableCollection(Of LKTeacherViewModel)
        Else
            vmLK = New ObservableCollection(Of LKTeacherViewModel)
            For Each LKT In msgT.ModelList
                vmLK.Add(New LKTeacherViewModel With {.LKTeacherModel = LKT, .ParentCollection = Me})
            Next
        End If
        ' vmFilteredLK is computed, so its change is raised explicitly after the rebuild; a
        ' default selection is made only when items exist.
        RaisePropertyChanged("vmFilteredLK")
        If vmLK.Count > 0 Then SetSelected(-1)
        Return msgT
    End Function
End Class
