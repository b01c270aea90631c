' Holds the lookup list of subject-language view models and the filtered view that the UI reads.
' LoadLookupItemsAsync replaces VMLK with new view models linked back to this collection. It then
' optionally selects the first item that is shown and not archived, and notifies that VMFilteredLK
' changed. VMFilteredLK handles a filter shaped like a GUID as an ID match; any other filter goes
' to the base GetFilteredLKList.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class LKSubjectLanguageViewModelCollection
    Inherits LKBaseViewModelCollection

    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKSubjectLanguageViewModel)
        Get
            ' A 36-character filter with a hyphen at index 8 is treated as an ID. If it does not
            ' parse, an empty sequence is returned rather than falling back to text filtering.
            ' This branch runs before the VMLK Nothing check below.
            If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" Then
                Dim filterId As Guid
                If Not Guid.TryParse(Me.LKFilter, filterId) Then Return Enumerable.Empty(Of LKSubjectLanguageViewModel)()
                Return From vm As LKSubjectLanguageViewModel In Me.VMLK
                    Where vm.LKSubjectLanguageModel.ID = filterId
            End If
            ' Any exception during base filtering is swallowed, and the property then yields
            ' Nothing.
            Try
                If Me.VMLK Is Nothing Then Return Nothing

                Dim qry As IEnumerable(Of LKSubjectLanguageViewModel) = Me.GetFilteredLKList()

                ' A Nothing result from GetFilteredLKList yields the full unfiltered list.
                If qry IsNot Nothing Then
                    Return qry
                End If

                Return Me.VMLK

            Catch ex As Exception

            End Try

            Return Nothing
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKSubjectLanguageViewModel)
    Public Property VMLK As ObservableCollection(Of LKSubjectLanguageViewModel)
        Get
            Return Me.m_vmLK
        End Get
        Set
            ' The handler is moved from the old collection to the new one, so only the current
            ' list's CollectionChanged reaches ListChanged.
            If Me.m_vmLK IsNot Nothing Then
                RemoveHandler Me.m_vmLK.CollectionChanged, New System.Collections.Specialized.NotifyCollectionChangedEventHandler(AddressOf ListChanged)
            End If
            Me.m_vmLK = Value
            If Me.m_vmLK IsNot Nothing Then
                AddHandler Me.m_vmLK.CollectionChanged, New System.Collections.Specialized.NotifyCollectionChangedEventHandler(AddressOf ListChanged)
            End If
            Me.RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As System.EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Looks up the item whose ID equals the given one and asks it to re-evaluate its lookup
        ' with an empty argument.
        Dim item As LKSubjectLanguageViewModel = (From vmSubjectLanguage In Me.VMLK
                                          Where vmSubjectLanguage.ID = ID).FirstOrDefault
        item.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "") As Task(Of ServerReplyContext)
        Dim qry As ServerLKModelListReplyContext(Of LKSubjectLanguageModel) = Await New DataProxy.SubjectLanguageProxy().SubjectLanguageLookupAsync(Predicate)

        ' On failure VMLK is still replaced with an empty collection, so bindings clear instead of
        ' showing stale items. The failed reply is still returned to the caller.
        If Not qry.Success Then
            Me.VMLK = New ObservableCollection(Of LKSubjectLanguageViewModel)
        Else
            Me.VMLK = New ObservableCollection(Of LKSubjectLanguageViewModel)

            For Each Model As LKSubjectLanguageModel In qry.ModelList

                Me.VMLK.Add(New LKSubjectLanguageViewModel With {.LKSubjectLanguageModel = Model, .ParentCollection = Me})

            Next
        End If


        ' Auto-selection passes -1, the index that means the first shown, non-archived item.
        If Me.AutoSelect Then
            If VMLK.Count > 0 Then
                Await SetSelectedAsync(-1)
            End If
        End If
        Me.RaisePropertyChanged("VMFilteredLK")

        Return qry
    End Function

    Public Overrides Async Function SetSelectedAsync(ByVal Index As Integer) As Task

        If Index = -1 Then

            ' The candidate is the first item of the filtered view with ShowItem True and Archive
            ' False, or Nothing if there is none.
            Await Me.SetCurrentLKViewModelAsync((From vm As LKSubjectLanguageViewModel In Me.VMFilteredLK
                                          Where vm.ShowItem = True And vm.Archive = False).FirstOrDefault)


        Else
            ' ElementAtOrDefault gives Nothing for an out-of-range index. For example, index 5 on
            ' a three-item filtered view selects Nothing instead of throwing.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.ElementAtOrDefault(Index))

        End If

    End Function


End Class
