Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Collections.ObjectModel

Public Class LKEventDelegateExtraViewModelCollection
Inherits LKBaseViewModelCollection


#Region " CONSTRUCTORS "

#End Region

#Region " VIEWMODEL COLLECTIONS "

    Private m_vmLK As ObservableCollection(Of LKEventDelegateExtraViewModel)

#End Region

#Region " PROPERTIES "

    ''' <summary>
    ''' The filtered collection of lookup viewmodels.
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKEventDelegateExtraViewModel)
        Get
            Try
                If VMLK Is Nothing Then

                    ' Stops each read made during a load from starting another load.
                    If GettingData Then Return Nothing

                    ' The load is started and not awaited, so this read returns Nothing.
                    ' LoadLookupItemsAsync later sets VMLK and raises VMFilteredLK, and bindings
                    ' then read the list again.
                    GettingData = True

                    Dim MyTask = Task.Run(Async Function()
                                              Try

                                              'Large tables use this method to load the current record or the last nn records...
                                              If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then

                                                  ' A 36-character filter with "-" at index 8 is
                                                  ' treated as a record key, since a GUID is 32 hex
                                                  ' digits plus 4 hyphens. It is lowercased, and
                                                  ' single quotes are doubled for the predicate.
                                                  Await LoadLookupItemsAsync("EventDelegateExtra = '" & LKFilter.ToLower().Replace("'", "''") & "'")

                                              Else

                                                  If Await LoadLargeTableLKRecordsAsync() = False Then

                                                      If LKFilter.Length >= 3 Then

                                                          ' Under 3 characters nothing loads and VMLK stays
                                                          ' Nothing, so the next read tries again.
                                                          Await LoadLookupItemsAsync("EventExtra like '" & LKFilter.Replace("'", "''") & "%'")

                                                      End If

                                                  End If

                                                  GettingData = False

                                              End If

                                              Finally
                                                  GettingData = False
                                              End Try

                                          End Function)

                    Return Nothing

                End If

                ' A non-Nothing custom filter result is returned as is, without the archive rule
                ' or the LookupTakeNo cap.
                Dim MyFilteredLookupViewModelList As IEnumerable(Of LKEventDelegateExtraViewModel) = GetFilteredLKList()

                If MyFilteredLookupViewModelList IsNot Nothing Then Return MyFilteredLookupViewModelList

                If XperiosViewModel.IncludeArchive Then

                    Return VMLK.Take(XperiosViewModel.LookupTakeNo)

                Else

                    Return VMLK.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)

                End If

            Catch ex As Exception

                ' Any error looks the same as "not loaded yet".
                Return Nothing

            End Try

        End Get

    End Property

    ''' <summary>
    ''' The collection of thisLK.
    ''' </summary>
    Public Property VMLK As ObservableCollection(Of LKEventDelegateExtraViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKEventDelegateExtraViewModel))

            ' The handler is detached from the old collection before the swap, so only the current
            ' collection raises ListChanged.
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

#End Region

#Region " EVENT HANDLERS "

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

#End Region

#Region " PUBLIC METHODS "

    ''' <summary>
    ''' To refresh an item from the server.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)

        ' Nothing happens if VMLK is not loaded or holds no item with this ID.
        VMLK?.Where(Function(x) x.ID = ID).FirstOrDefault()?.LookupChanged("")

    End Sub

    ''' <summary>
    ''' To reset the collection after a filter change.
    ''' </summary>
    Public Overrides Sub FilterChanged()

        ' Setting VMLK to Nothing makes the next VMFilteredLK read reload it.
        VMLK = Nothing

    End Sub

#End Region

#Region " PRIVATE METHODS "

#End Region

#Region " PROTECTED METHODS "

#End Region

#Region " ASYNC METHODS "

    ''' <summary>
    ''' Returns an empty server reply; nothing is preloaded for this lookup.
    ''' </summary>
    ''' <returns>An empty server reply</returns>
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)

        Dim MyReply = Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext)

        Return MyReply

    End Function

    ''' <summary>
    ''' Load and partially populate the lookup viewmodels to the data store
    ''' held in this object.
    ''' </summary>
    ''' <returns>The server reply</returns>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        Dim MyReply As Tortenix.Xperios.Core.ServerLKModelListReplyContext(Of Tortenix.Xperios.Models.LKEventDelegateExtraModel) = Nothing

        MyReply = Await New EventDelegateExtraProxy().EventDelegateExtraLookupAsync(Predicate)

        'Nothing was found...
        If MyReply.Success = False Then

            ' A failed reply leaves an empty collection rather than Nothing, so the getter does
            ' not reload it over and over.
            VMLK = New ObservableCollection(Of LKEventDelegateExtraViewModel)

        Else

            'Convert back..
            VMLK = New ObservableCollection(Of LKEventDelegateExtraViewModel)

            'Populate the collection...
            For Each ThisModel In MyReply.ModelList

                VMLK.Add(New LKEventDelegateExtraViewModel With {.LKEventDelegateExtraModel = ThisModel, .ParentCollection = Me})

            Next

        End If

        If AutoSelect AndAlso VMLK.Count > 0 Then

            Await SetSelectedAsync(-1)

        Else

            ' Without auto-select, this is what tells bindings that the loaded list is ready.
            RaisePropertyChanged("VMFilteredLK")

        End If

        Return MyReply

    End Function

    ''' <summary>
    ''' Set the current record, return in ThisLK and notify all subscribers to this object, but do not update the viewmodel collection itself or change its selection state.
    ''' </summary>
    ''' <param name="Index"></param>
    ''' <returns></returns>
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

        'if there is no index is set then just set the first one in the list if any...
        If Index = -1 Then

            ' Passes Nothing when no item is shown and unarchived.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault)

        Else

            'else set the record selected by index...
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))

        End If

    End Function

#End Region

End Class
