Imports Tortenix.Xperios.Models

Public Class LKExamRecordViewModelCollection
    Inherits LKBaseViewModelCollection

#Region "Public properties"

    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKExamRecordViewModel)
        Get
            ' A 36-character filter with a hyphen at position 8 is taken as a record id in GUID
            ' form and matched exactly on ID. Any other text goes to the general filter.
            If VMLK IsNot Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(c) c.ID = Guid.Parse(LKFilter))
            Else
                Try
                    ' Returns Nothing while no list is loaded.
                    If VMLK Is Nothing Then Return Nothing
                    Dim FilteredList As IEnumerable(Of LKExamRecordViewModel) = GetFilteredLKList()
                    If FilteredList IsNot Nothing Then
                        Return FilteredList
                    Else
                        ' When the filter yields no list, the whole loaded list is shown.
                        Return VMLK
                    End If
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    Private m_vmLK As ObjectModel.ObservableCollection(Of LKExamRecordViewModel)
    Public Property VMLK() As ObjectModel.ObservableCollection(Of LKExamRecordViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObjectModel.ObservableCollection(Of LKExamRecordViewModel))
            ' The handler moves from the old collection to the new one, so a replaced list no
            ' longer raises ListChanged here.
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

    Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub
#End Region

#Region "Public methods"
    'For the parent collection to call as necessary
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim Item As LKExamRecordViewModel = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
        If Item IsNot Nothing Then Item.LookupChanged("")
    End Sub

    ''' <summary>
    ''' Loads LK data
    ''' </summary>
    ''' <param name="Predicate">Additional restrictions for the LK Load</param>
    ''' <returns>ServerReplyContext indicating if successful</returns>
    ''' <remarks>If this reply Context is a failure then LK may be null</remarks>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of Xperios.Core.ServerReplyContext)
        Dim LKList = (Await New DataProxy.ExamRecordProxy().ExamRecordLookupAsync(Predicate))
        ' A failed reply still leaves an empty list, so VMLK is set after any load. The reply is
        ' returned for the caller to check.
        If LKList.Success = False Then
            VMLK = New ObjectModel.ObservableCollection(Of LKExamRecordViewModel)
        Else
            VMLK = New ObjectModel.ObservableCollection(Of LKExamRecordViewModel)
            For Each itm As LKExamRecordModel In LKList.ModelList
                VMLK.Add(New ViewModels.LKExamRecordViewModel() With {.LKExamRecordModel = itm, .ParentCollection = Me})
            Next
        End If
        If AutoSelect = True AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        End If 'if no lookup items were loaded then there is no selected to set
        ' Raised after VMLK is replaced so bindings re-read the filtered view.
        RaisePropertyChanged("VMFilteredLK")
        Return LKList
    End Function

    ''' <summary>
    ''' Sets the selected item
    ''' </summary>
    ''' <param name="Index">Index identifier of the Linked List.  If not -1 then this is used, otherwise the first item in the list is selected.  If the index is known then this can save a search time</param>
    ''' <remarks></remarks>
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault)
        Else
            ' Index counts positions in the filtered view, not in VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function
#End Region

End Class
