' Builds and holds the list of session view models from SessionProxy's lookup, exposes a filtered
' view of it, and chooses the current item. LoadLookupItemsAsync replaces VMLK, may auto-select an
' item through SetSelectedAsync, and then signals that VMFilteredLK has changed. The VMLK setter
' moves the CollectionChanged handler from the old collection to the new one.
Imports Tortenix.Xperios.Core

Public Class LKSessionViewModelCollection
    Inherits LKBaseViewModelCollection
#Region "-- Lookup --"
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' The null-conditional operators make this do nothing when the list is not loaded or no
        ' item has the given ID; only the first match is notified.
        VMLK?.Where(Function(x) x.ID = ID).FirstOrDefault()?.LookupChanged("")
    End Sub
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim sp As New DataProxy.SessionProxy
        Dim RtnList = Await sp.SessionLookupAsync(Predicate)
        If Not RtnList.Success Then
            ' On failure the list is still replaced with an empty collection, which clears old
            ' rows, and RtnList is returned so the caller sees the failure.
            VMLK = New ObjectModel.ObservableCollection(Of LKSessionViewModel)
        Else
            VMLK = New ObjectModel.ObservableCollection(Of LKSessionViewModel)
            For Each mdl As Models.LKSessionModel In RtnList.ModelList
                ' Each row gets this collection as its ParentCollection.
                VMLK.Add(New LKSessionViewModel With {.LKSessionModel = mdl,
                                                      .ParentCollection = Me})
            Next
        End If

        If AutoSelect AndAlso VMLK.Count > 0 Then
            ' Passing -1 selects the first shown, non-archived item rather than a fixed position.
            Await SetSelectedAsync(-1)
        End If
        RaisePropertyChanged("VMFilteredLK")
        Return RtnList
    End Function
    Private m_vmLK As ObjectModel.ObservableCollection(Of LKSessionViewModel)
    Public Property VMLK As ObjectModel.ObservableCollection(Of LKSessionViewModel)
        Get
            Return m_vmLK
        End Get
        Set
            ' The handler is detached before replacement so that the old collection no longer
            ' reports its changes here.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = Value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKSessionViewModel)
        Get
            ' A 36-character filter with "-" at index 8 is treated as a Guid string and compared
            ' exactly with ID.ToString(), which yields lowercase hexadecimal, so an uppercase Guid
            ' filter finds no row.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(p) p.ID.ToString = LKFilter)
            Else
                Try
                    If VMLK Is Nothing Then Return Nothing
                    ' A Nothing result from GetFilteredLKList means the whole list is used; any
                    ' exception makes the property return Nothing.
                    Dim RtnList = GetFilteredLKList()
                    If RtnList IsNot Nothing Then Return RtnList
                    Return VMLK
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        End Get
    End Property
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' FirstOrDefault passes Nothing when no item is both shown and not archived.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem = True AndAlso x.Archive = False).FirstOrDefault)
        Else
            ' Index counts positions in the filtered sequence, not in VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If

    End Function
#End Region
End Class
