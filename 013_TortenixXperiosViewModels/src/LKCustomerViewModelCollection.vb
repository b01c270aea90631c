' Loads customer lookup entries on demand and exposes them for binding. The first read of
' VMFilteredLK starts a background load and returns Nothing. LoadLookupItemsAsync then replaces
' VMLK and either auto-selects an item or raises a change for VMFilteredLK, so bindings read it
' again. FilterChanged clears VMLK, which makes the next read load again using the current
' LKFilter.
Imports System.Collections.ObjectModel
Imports System.Data.SqlTypes
Imports System.Reflection.Metadata
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class LKCustomerViewModelCollection
    Inherits LKBaseViewModelCollection

    Public Sub New()

    End Sub

Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKCustomerViewModel)
     Get
        ' Any exception in the getter also yields Nothing, which callers cannot tell apart from a
        ' load still in progress.
        Try

            If VMLK Is Nothing Then
                ' GettingData stops repeated reads during a load from starting a second background
                ' task.
                If Me.GettingData Then
                    Return Nothing
                Else
                    Me.GettingData = True
                    Task.Run(Async Function()
                                 ' A 36-character filter with a hyphen at index 8 is matched as a
                                 ' CustomerID in lower case. Single quotes are doubled so they
                                 ' stay inside the SQL literal.
                                 If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" Then
                                     Await LoadLookupItemsAsync("CustomerID = '" & Me.LKFilter.ToLower.Replace("'", "''") & "'")
                                     Me.GettingData = False
                                 Else
                                     'Depending on type of filter and filter string, load only those records
                                     Dim LoadedPKRecord As Boolean = Await LoadLargeTableLKRecordsAsync()
                                     If Not LoadedPKRecord Then
                                         ' Shorter filters, such as "12", load nothing, so VMLK
                                         ' stays Nothing and the next read tries again.
                                         If Me.LKFilter.Length >= 3 Then
                                             Await LoadLookupItemsAsync("CustomerNo like '" & Me.LKFilter.Replace("'", "''") & "%'")
                                         End If
                                     End If
                                     Me.GettingData = False
                                 End If
                             End Function)
                    Return Nothing
                End If
            Else
                Dim vmTemp As IEnumerable(Of LKCustomerViewModel) = GetFilteredLKList()
                If vmTemp Is Nothing Then
                    If XperiosViewModel.IncludeArchive Then
                        Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                    Else
                        ' CDec excludes customers whose number converts to zero or below, such as
                        ' "0". A non-numeric number throws and lands in the Catch.
                        Return VMLK.Where(Function(l) CDec(l.CustomerNo) > 0).Take(XperiosViewModel.LookupTakeNo)
                    End If
                Else
                    Return vmTemp
                End If
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Get
End Property


Private m_vmLK As ObservableCollection(Of LKCustomerViewModel)
Public Property VMLK As ObservableCollection(Of LKCustomerViewModel)
    Get
        Return m_vmLK
    End Get
    Set(value As ObservableCollection(Of LKCustomerViewModel))
        ' Detaching the handler keeps a replaced collection from still calling ListChanged.
        If (m_vmLK IsNot Nothing) Then
            RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
        End If
        m_vmLK = value
        If Not m_vmLK Is Nothing Then
            AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
        End If
        RaisePropertyChanged(NameOf(VMLK))
    End Set
End Property

Private Sub ListChanged(sender As Object, e As EventArgs)

End Sub

Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Nothing happens when VMLK is Nothing or no item has this ID.
        VMLK?.Where(Function(k) k.ID = ID).FirstOrDefault()?.LookupChanged("")
End Sub

Public Overrides Sub FilterChanged()
        VMLK = Nothing
End Sub

Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
    Return Await Task.FromResult(New ServerReplyContext)
End Function

Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
    Dim SR As ServerLKModelListReplyContext(Of LKCustomerModel) = Await (New CustomerProxy).CustomerLookupAsync(Predicate)
    If SR.Success Then

        ' A failed reply still produces an empty collection, so the getter returns an empty list
        ' instead of starting another load.
        VMLK = New ObservableCollection(Of LKCustomerViewModel)()
        For Each M In SR.ModelList
            VMLK.Add(New LKCustomerViewModel With {.LKCustomerModel = M, .ParentCollection = Me})
        Next
    Else
        VMLK = New ObservableCollection(Of LKCustomerViewModel)()
    End If

    If Me.AutoSelect AndAlso VMLK.Count > 0 Then
        Await SetSelectedAsync(-1)
    Else
            RaisePropertyChanged(NameOf(VMFilteredLK))
        End If

        Return SR
End Function

Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
    If Index = -1 Then
        ' Index -1 picks the first filtered item whose CustomerNo compares greater than "0" as a
        ' string.
        Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(o) o.CustomerNo > "0").FirstOrDefault)
    Else
        Await SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
    End If
End Function

End Class
