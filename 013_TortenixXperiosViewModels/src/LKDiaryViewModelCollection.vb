' Supplies a lookup list of diary view models that loads lazily through the diary proxy. Reading
' VMFilteredLK while VMLK is Nothing starts a background load and returns Nothing at once. The
' load replaces VMLK, then either auto-selects an item or raises a change for VMFilteredLK so a
' bound view reads it again. FilterChanged clears VMLK, so the next read reloads with the current
' filter.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core

Public Class LKDiaryViewModelCollection

Inherits LKBaseViewModelCollection

    Public Sub New()
        MyBase.New()

    End Sub

    Dim m_vmLK As ObservableCollection(Of LKDiaryViewModel)

    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKDiaryViewModel)
        Get

            Try
                If (VMLK Is Nothing) Then
                    If Me.GettingData Then Return Nothing

                    GettingData = True
                    Task.Run(
                        Async Function()
                            ' A 36-character filter with a dash at index 8 has the shape of GUID
                            ' text, so it is matched exactly against DiaryID in lower case.
                            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                                Await LoadLookupItemsAsync("DiaryID = '" & LKFilter.ToLower.Replace("'", "''") & "'")
                                GettingData = False
                            Else
                                ' GETALL
                                If Not Await LoadLargeTableLKRecordsAsync() Then
                                    If LKFilter.Length >= 3 Then
                                        ' Single quotes are doubled for the predicate, so a filter
                                        ' of O'Ne becomes Owner like 'O''Ne%'.
                                        Await LoadLookupItemsAsync("Owner like '" & LKFilter.Replace("'", "''") & "%'")
                                    End If
                                End If

                                GettingData = False
                            End If
                        End Function)

                    ' Callers get Nothing while a load runs, the same result as on an exception.
                    Return Nothing
                End If

                Dim vmLKFiltered As IEnumerable(Of LKDiaryViewModel) = GetFilteredLKList()
                If vmLKFiltered IsNot Nothing Then
                    Return vmLKFiltered
                End If


                If XperiosViewModel.IncludeArchive Then
                    Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                End If

                ' Archived items are removed before the limit, so up to LookupTakeNo non-archived
                ' items come back.
                Return VMLK.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property VMLK() As ObservableCollection(Of LKDiaryViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKDiaryViewModel))
            ' The handler moves from the old collection to the new one, so a replaced collection
            ' keeps no subscription.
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

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Does nothing when VMLK is Nothing or no item has this ID.
        VMLK?.Where(Function(x) x.ID = ID).FirstOrDefault()?.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        VMLK = Nothing
    End Sub

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)

        Return Await Task.FromResult(New ServerReplyContext())


    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        Dim mybt = Await (New DiaryProxy()).DiaryLookupAsync(Predicate)


        If Not mybt.Success Then

            ' A failed reply still gives an empty collection rather than Nothing, so the getter
            ' does not start another load.
            VMLK = New ObservableCollection(Of LKDiaryViewModel)
        Else

            VMLK = New ObservableCollection(Of LKDiaryViewModel)
            For Each bt In mybt.ModelList

                VMLK.Add(New LKDiaryViewModel With {.LKDiaryModel = bt, .ParentCollection = Me})

            Next
        End If

        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        Else
            RaisePropertyChanged("VMFilteredLK")
        End If


        Return mybt

    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

        ' Index -1 picks the first shown, non-archived item, which may be Nothing.
        If Index = -1 Then

            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault)

        Else

            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function

End Class
