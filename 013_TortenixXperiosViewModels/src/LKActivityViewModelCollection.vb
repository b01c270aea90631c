' Holds activity lookup items as view models, loads them from the activity proxy, and exposes a
' filtered, size-limited view of them. LoadLookupItemsAsync replaces VMLK, wrapping each returned
' model with a back-reference to this collection. It then optionally reselects and announces that
' VMFilteredLK changed. Both selection paths go through VMFilteredLK, so filter and archive
' settings decide what can be selected.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports System.Collections.ObjectModel
Imports System.Linq

Public Class LKActivityViewModelCollection
    Inherits LKBaseViewModelCollection

    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKActivityViewModel)
        Get
            ' A 36-character filter with a hyphen at position 8 has GUID shape. It is matched as a
            ' case-insensitive ActivityDsc prefix, with no archive check and no LookupTakeNo cap.
            If LKFilter.Length = CLng(36) AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) x.ActivityDsc.ToLower().StartsWith(LKFilter.ToLower()))
            Else
                Try
                    If VMLK Is Nothing Then Return Nothing
                    Dim filteredLK As IEnumerable(Of LKActivityViewModel) = GetFilteredLKList()
                    ' A list from GetFilteredLKList is capped at LookupTakeNo and loses archived
                    ' items unless IncludeArchive is set.
                    If filteredLK IsNot Nothing Then
                        If XperiosViewModel.IncludeArchive Then
                            Return filteredLK.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return filteredLK.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    Else
                        ' Without that list, text matching applies only when archived items are
                        ' included; otherwise only the archive filter applies.
                        If XperiosViewModel.IncludeArchive Then
                            Return VMLK.Where(Function(x) x.ActivityDsc.ToLower().StartsWith(LKFilter.ToLower())).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return VMLK.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If
                Catch ex As Exception
                    ' Any exception yields Nothing rather than an empty sequence.
                    Return Nothing
                End Try
            End If
        End Get
    End Property


    Private m_vmLK As ObservableCollection(Of LKActivityViewModel)
    Public Property VMLK As ObservableCollection(Of LKActivityViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKActivityViewModel))
            ' Moves the CollectionChanged subscription from the old collection to the new one, so
            ' a replaced collection stops calling ListChanged.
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
        CType(VMLK.Where(Function(x) x.LKActivityModel.ID = ID).FirstOrDefault, LKActivityViewModel).LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim replyCtx As ServerLKModelListReplyContext(Of LKActivityModel) = Await New Tortenix.Xperios.DataProxy.ActivityProxy().ActivityLookupAsync(Predicate)
        ' A failed reply still leaves an empty, non-null VMLK, so the Count check below works.
        If Not replyCtx.Success Then
            VMLK = New ObservableCollection(Of LKActivityViewModel)
        Else
            VMLK = New ObservableCollection(Of LKActivityViewModel)
            For Each model As LKActivityModel In replyCtx.ModelList
                VMLK.Add(New LKActivityViewModel With {.LKActivityModel = model, .ParentCollection = Me})
            Next
        End If
        If AutoSelect AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)
        RaisePropertyChanged("VMFilteredLK")
        Return replyCtx
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' If CurrentLKModel is Nothing, the ID comparison yields Nothing, which If turns into
            ' False, so no item matches.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) If(x.LKActivityModel.ID = CurrentLKModel?.ID, False)).FirstOrDefault)
        Else
            ' An out-of-range index, such as 5 on a three-item view, passes Nothing.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function

End Class
