' Card transaction lookup list that loads lazily. Reading VMFilteredLK while VMLK is Nothing
' starts GetVMLK in the background, which builds a server predicate from LKFilter and fills VMLK
' through LoadLookupItemsAsync. That load then either raises the VMFilteredLK change notice or
' auto-selects an item. FilterChanged clears VMLK so the next read reloads.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Collections.ObjectModel

Public Class LKCardTransactionViewModelCollection

    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKCardTransactionViewModel)

    ''' <summary>
    ''' Callers must handle Nothing while data is missing. A base-class filtered list is used first;
    ''' otherwise at most LookupTakeNo items are returned, with archived ones dropped unless
    ''' IncludeArchive is set.
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKCardTransactionViewModel)
        Get
            Try
                If VMLK Is Nothing Then
                    If Me.GettingData Then Return Nothing
                    ' The load is not awaited; its result reaches views through the change notice
                    ' raised in LoadLookupItemsAsync.
                    Task.Run(AddressOf GetVMLK)
                    Return Nothing
                End If

                Dim RetValue = GetFilteredLKList

                If RetValue IsNot Nothing Then Return RetValue

                If XperiosViewModel.IncludeArchive Then Return VMLK.Take(XperiosViewModel.LookupTakeNo)

                Return VMLK.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)

            Catch ex As Exception
                Return Nothing
            End Try
        End Get

    End Property

    Public Property VMLK As ObservableCollection(Of LKCardTransactionViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKCardTransactionViewModel))
            ' The CollectionChanged handler moves from the old collection to the new one, so a
            ' replaced collection keeps no subscription.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault.LookupChanged
    End Sub

    Public Overrides Sub FilterChanged()
        VMLK = Nothing
    End Sub

    Private Async Function GetVMLK() As Task
        ' A 36-character filter with a dash at index 8 is treated as a GUID and matched exactly.
        ' Single quotes are doubled, so O'B becomes O''B.
        If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
            Await LoadLookupItemsAsync("CardTransaction = '" & LKFilter.ToLower.Replace("'", "''") & "'")
        Else
            ' The prefix search runs only when LoadLargeTableLKRecordsAsync returns False and the
            ' filter has three or more characters, for example 201 gives TransDate like '201%'.
            If Not Await LoadLargeTableLKRecordsAsync AndAlso LKFilter.Length >= 3 Then
                Await LoadLookupItemsAsync("TransDate like '" & LKFilter.Replace("'", "''") & "%'")
            End If
            GettingData = False
        End If
    End Function

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "") As Task(Of ServerReplyContext)
        Dim RetValue = Await (New CardTransactionProxy).CardTransactionLookupAsync(Predicate)
        If Not RetValue.Success Then
            ' Failure leaves an empty collection rather than Nothing, so VMFilteredLK does not
            ' start another load.
            VMLK = New ObservableCollection(Of LKCardTransactionViewModel)
        Else
            VMLK = New ObservableCollection(Of LKCardTransactionViewModel)
            For Each X In RetValue.ModelList
                VMLK.Add(New LKCardTransactionViewModel With {.LKCardTransactionModel = X, .ParentCollection = Me})
            Next
        End If
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        Else
            RaisePropertyChanged("VMFilteredLK")
        End If
        Return RetValue

    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault)
        Else
            ' ElementAtOrDefault passes Nothing for an out-of-range index.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function

End Class
