' Holds the booker lookup list and loads it lazily. Reading VMFilteredLK while VMLK is Nothing
' starts one background load, guarded by GettingData, and returns Nothing until the load finishes.
' LoadLookupItemsAsync replaces VMLK and then either selects the current booker or raises a change
' notice for VMFilteredLK so that bindings read it again. FilterChanged clears VMLK, so the next
' read of VMFilteredLK starts a fresh load.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKBookerViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As System.Collections.ObjectModel.ObservableCollection(Of LKBookerViewModel)
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKBookerViewModel)
        Get
            Try

                If VMLK Is Nothing Then
                    If Me.GettingData = True Then Return Nothing
                    Me.GettingData = True
                    ' The continuation clears GettingData once the whole async load has finished,
                    ' including on early returns and failures.
                    Task.Run(AddressOf GetLKDataAsync).ContinueWith(Sub(t) Me.GettingData = False)
                    Return Nothing
                Else
                    Dim res As IEnumerable(Of LKBookerViewModel) = Me.GetFilteredLKList()
                    If res IsNot Nothing Then
                        Return res
                    Else
                        ' When the base filter gives nothing, only the first LookupTakeNo items
                        ' are shown, with archived bookers left out unless IncludeArchive is set.
                        If XperiosViewModel.IncludeArchive Then
                            Return (From i In VMLK Take XperiosViewModel.LookupTakeNo)
                        Else
                            Return (From i In VMLK Where Not i.LKBookerModel.Archive = True Take XperiosViewModel.LookupTakeNo)
                        End If

                    End If
                End If

            Catch ex As Exception
                ' Any exception looks the same to callers as a load that is still running.
                Return Nothing
            End Try
        End Get
    End Property
    Public Property VMLK As System.Collections.ObjectModel.ObservableCollection(Of LKBookerViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As System.Collections.ObjectModel.ObservableCollection(Of LKBookerViewModel))
            ' The handler moves to the new collection so that the old one stops calling
            ' ListChanged.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            Me.RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        If VMLK Is Nothing Then Return
        Dim vmFirst = (From z In VMLK Where z.ID = ID).FirstOrDefault
        If vmFirst IsNot Nothing Then vmFirst.LookupChanged("")
    End Sub
    Public Overrides Sub FilterChanged()
        ' Setting VMLK to Nothing makes the next read of VMFilteredLK start a new load.
        Me.VMLK = Nothing
    End Sub

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim repResult = Await (New BookerProxy().BookerLookupAsync(Predicate))
        ' A failed reply still leaves an empty collection, so the getter does not start the load
        ' again.
        If repResult.Success = False Then
            Me.VMLK = New System.Collections.ObjectModel.ObservableCollection(Of LKBookerViewModel)
        Else
            Me.VMLK = New System.Collections.ObjectModel.ObservableCollection(Of LKBookerViewModel)
            For Each i In repResult.ModelList
                Me.VMLK.Add(New LKBookerViewModel() With {.LKBookerModel = i, .ParentCollection = Me})
            Next
        End If
        ' An index of -1 asks SetSelectedAsync to find the current booker in the list.
        If Me.AutoSelect = True AndAlso Me.VMLK.Count > 0 Then
            Await Me.SetSelectedAsync(-1)
        Else
            Me.RaisePropertyChanged("VMFilteredLK")
        End If

        Return repResult
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        'This has the capacity to load related data from other LKViewModels. It calls the base implementation for any additional
        'SetCurrentMethods that are needed
        If Index = -1 Then
            ' FirstOrDefault passes Nothing when the current booker's ID is not in the filtered
            ' list.
            Await Me.SetCurrentLKViewModelAsync((From i In Me.VMFilteredLK Where i.LKBookerModel.ID = XperiosViewModel.CurrentLKBookerModel.ID).FirstOrDefault)
        Else
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
        End If


    End Function

    Private Async Function GetLKDataAsync() As Task
        ' A filter of 36 characters with a hyphen at index 8 matches the text form of a Guid, so
        ' it loads that single booker. Any other filter is first tried against the large-table
        ' records, and otherwise searched by contact-name prefix only when it has at least 3
        ' characters. Quotes are doubled for the predicate, so "O'Neil" becomes "O''Neil".
        If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" Then
            'looks like we need this item
            Await Me.LoadLookupItemsAsync("Booker = '" & Me.LKFilter.ToLower.Replace("'", "''") & "'")
            Return
        ElseIf Await Me.LoadLargeTableLKRecordsAsync() = True Then
            'this is a large table lookup - but it has the data we need

        Else
            'Get this item without a cache
            If Me.LKFilter.Length >= 3 Then Await Me.LoadLookupItemsAsync("ContactName like '" & Me.LKFilter.Replace("'", "''") & "%'")
        End If
        Me.GettingData = False

    End Function

End Class
