' Serves a pupil lookup list that loads lazily and is filtered by the typed LKFilter text. Reading
' VMFilteredLK while VMLK is empty starts a background server load and returns Nothing at once.
' LoadLookupItemsAsync then fills VMLK and either auto-selects an item or raises a change notice
' for VMFilteredLK, so bound views read the property again and get items. FilterChanged clears
' VMLK, so the next read loads again.
Imports System.Collections.ObjectModel
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKPupilViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKPupilViewModel)
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKPupilViewModel)
        Get
            Try
                If Me.VMLK Is Nothing Then
                    If GettingData = True Then Return Nothing
                    ' The load is not awaited, so the getter returns before any data arrives. The
                    ' task either picks an item or raises a change notice for VMFilteredLK, which
                    ' makes the view read this property again.
                    Task.Run(Async Function()
                                 ' A 36-character filter with "-" at index 8 has the shape of a
                                 ' Guid, so it is looked up by exact PupilID, lowercased, instead
                                 ' of by name or number.
                                 If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" Then
                                     ' Single quotes are doubled so that they stay inside the
                                     ' predicate's string literal; for example, O'Neil becomes
                                     ' O''Neil.
                                     Await Me.LoadLookupItemsAsync("PupilID = '" & Me.LKFilter.ToLower.Replace("'", "''") & "'")
                                     Return
                                 End If
                                 Dim FoundOnServer As Boolean = Await Me.LoadLargeTableLKRecordsAsync
                                 ' The PupilNo prefix search runs only when the large-table load
                                 ' finds nothing and the filter has at least 3 characters.
                                 If FoundOnServer = False AndAlso Me.LKFilter.Length >= 3 Then
                                     Await Me.LoadLookupItemsAsync("PupilNo like '" & Me.LKFilter.Replace("'", "''") & "%'")
                                 End If

                                 GettingData = False
                             End Function)
                    Return Nothing
                End If

                Dim FilteredList As IEnumerable(Of LKContactViewModel) = GetFilteredLKList()
                If FilteredList IsNot Nothing Then
                    Return FilteredList
                End If

                If XperiosViewModel.IncludeArchive = True Then
                    Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                Else
                    ' Archived pupils are left out unless IncludeArchive is set, and the result is
                    ' capped at LookupTakeNo either way.
                    Return VMLK.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
    Public Property VMLK As ObservableCollection(Of LKPupilViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKPupilViewModel))
            ' The handler is moved from the old collection to the new one, so ListChanged stays
            ' attached to only the current collection.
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
        Dim ModifiedItem As LKPupilViewModel = (From App In VMLK Where App.ID = ID).FirstOrDefault
        ModifiedItem.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        ' Clearing VMLK makes the next read of VMFilteredLK start a fresh load for the new filter.
        VMLK = Nothing
    End Sub

    Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)
        Dim FirstName As String
        Dim LastName As String

        ' Only the first space splits the filter. For example, "jo sm" matches pupils whose first
        ' name starts with "jo" and whose last name starts with "sm". Both tests ignore case.
        If Me.LKFilter.Contains(" ") Then
            FirstName = Me.LKFilter.Substring(0, Me.LKFilter.IndexOf(" ")).ToLower
            LastName = Me.LKFilter.Substring(Me.LKFilter.IndexOf(" ") + 1).ToLower
            Return (From x In Me.VMLK Where x.FirstName.ToLower.StartsWith(FirstName) And x.LastName.ToLower.StartsWith(LastName)).Take(XperiosViewModel.LookupTakeNo)
        Else
            Return (From x In Me.VMLK Where x.LastName.ToLower.StartsWith(Me.LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
        End If
    End Function

    Public Overrides Function GetHelpText(ControlName As String) As String
        Return "Start typing the first few characters of the Pupils Last Name or The First few of the First and Last both separated by a space to filter this list."
    End Function

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim MyReply = Await New PupilProxy().PupilLookupAsync(Predicate)
        If MyReply.Success = False Then
            ' A failed reply still sets an empty collection, so VMLK is not Nothing and
            ' VMFilteredLK does not start another load.
            Me.VMLK = New ObservableCollection(Of LKPupilViewModel)
        Else
            Me.VMLK = New ObservableCollection(Of LKPupilViewModel)
            For Each NewModel In MyReply.ModelList
                Me.VMLK.Add(New LKPupilViewModel With {.LKPupilModel = NewModel, .ParentCollection = Me})
            Next
        End If

        ' With AutoSelect on and items present, the selection step replaces the plain change
        ' notice.
        If Me.AutoSelect = True AndAlso VMLK.Count > 0 Then
            Await Me.SetSelectedAsync(-1)
        Else
            RaisePropertyChanged("VMFilteredLK")
        End If

        Return MyReply
    End Function
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        ' An index of -1 selects the first filtered item whose ShowItem is set. Any other value is
        ' a position in VMFilteredLK.
        If Index = -1 Then
            Await Me.SetCurrentLKViewModelAsync((From x In Me.VMFilteredLK Where x.ShowItem).FirstOrDefault)
        Else
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
        End If
    End Function

End Class
