' Holds lookup view models for teacher pay claims and loads them lazily. Reading VMFilteredLK
' while VMLK is Nothing starts a background load and returns Nothing at once. The load then
' replaces VMLK and either auto-selects an item or raises a change notice for VMFilteredLK, so
' bindings read it again. FilterChanged clears VMLK so that the next read reloads it.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core.Utils


Public Class LKTeacherPayClaimViewModelCollection
    Inherits LKBaseViewModelCollection


    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' The null-conditional operators skip the refresh when the list isn't loaded or no item
        ' has the ID.
        VMLK?.Where(Function(x) x.LKTeacherPayClaimModel.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        ' Clearing the list makes the next VMFilteredLK read start a fresh load for the new
        ' filter.
        VMLK = Nothing
    End Sub

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKTeacherPayClaimViewModel)
        Get
            Try

                If VMLK Is Nothing Then
                    If GettingData Then
                        Return Nothing
                    End If

                    Task.Run(
                    Async Function()
                        ' A 36-character filter with a hyphen at index 8 is treated as identifier
                        ' text. It is lowercased and single quotes are doubled before it goes into
                        ' the predicate.
                        If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" Then
                            Await LoadLookupItemsAsync("TeacherPayClaim = '" & Me.LKFilter.ToLower.Replace("'", "''") & "'")
                            Return
                        End If

                        ' The SourceType prefix query runs only when LoadLargeTableLKRecordsAsync
                        ' returns False and the filter has at least three characters, so a filter
                        ' such as "Ab" sends no query.
                        If Not (Await LoadLargeTableLKRecordsAsync()) AndAlso Me.LKFilter.Length >= 3 Then
                            Await LoadLookupItemsAsync("SourceType like '" & Me.LKFilter.Replace("'", "''") & "%'")

                        End If

                        Me.GettingData = False
                    End Function)
                    ' Callers get data later, through the VMFilteredLK change notice raised after
                    ' loading.
                    Return Nothing
                End If

                ' A non-Nothing result from GetFilteredLKList takes precedence over the default
                ' view.
                Dim ReturnList = GetFilteredLKList()
                If ReturnList IsNot Nothing Then
                    Return ReturnList
                End If

                ' The default view is capped at LookupTakeNo items, and archived items are dropped
                ' unless IncludeArchive is set.
                If XperiosViewModel.IncludeArchive Then
                    Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                Else
                    Return VMLK.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKTeacherPayClaimViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKTeacherPayClaimViewModel))
            ' The handler moves to the new collection so the old one stops calling ListChanged.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value

            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            RaisePropertyChanged(NameOf(VMLK))
        End Set
    End Property
    Private m_vmLK As ObservableCollection(Of LKTeacherPayClaimViewModel)


    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function


    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        Dim OBJServerReply As ServerLKModelListReplyContext(Of LKTeacherPayClaimModel) = Await (New TeacherPayClaimProxy).TeacherPayClaimLookupAsync(Predicate)
        ' Even a failed reply leaves VMLK as an empty, non-Nothing collection, so reads stop
        ' triggering reloads.
        If Not OBJServerReply.Success Then
            VMLK = New ObservableCollection(Of LKTeacherPayClaimViewModel)
        Else
            VMLK = New ObservableCollection(Of LKTeacherPayClaimViewModel)
            For Each OBJModel In OBJServerReply.ModelList
                VMLK.Add(New LKTeacherPayClaimViewModel() With {.LKTeacherPayClaimModel = OBJModel, .ParentCollection = Me})
            Next
        End If

        If Me.AutoSelect AndAlso VMLK.Count > 0 Then
            ' Index -1 selects the first shown, non-archived item of the filtered view.
            Await Me.SetSelectedAsync(-1)
        Else
            ' there might be a filtered list showing so also need to check the filtered list
            RaisePropertyChanged("VMFilteredLK")
        End If
        Return OBJServerReply
    End Function


    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) (x.ShowItem = True And x.Archive = False)).FirstOrDefault)
        Else
            ' The index refers to the filtered view, not to VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If

    End Function

End Class
