' Holds the pupil exam lookup list and a filtered view of it for a picker. LoadLookupItemsAsync
' fetches models through the pupil exam proxy and wraps each in an LKPupilExamViewModel whose
' ParentCollection is this object. It then replaces vmLK, announces a change to vmFilteredLK and
' selects a default row. vmFilteredLK narrows vmLK by the exam code filter or uses
' GetFilteredLKList, drops archived items unless EnsembleViewModel.IncludeArchive is set, and caps
' the count at LookupTakeNo. SetSelected picks CurrentLKModel from that filtered view.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class LKPupilExamViewModelCollection
    Inherits LKBaseViewModelCollection
    'here we create a shortcut to the collection.
    'Must created a public shortvmxxx as vmxxx derived to the relevant class.
    Private m_vmLK As ObservableCollection(Of LKPupilExamViewModel)
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKPupilExamViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            Try

                ' A non-null result from GetFilteredLKList is used instead of the ExamCode filter.
                ' A failed cast, or anything else that throws in this block, makes the property
                ' return Nothing.
                Dim ReturnData = CType(GetFilteredLKList(), IEnumerable(Of LKPupilExamViewModel))
                If Not (ReturnData Is Nothing) Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return ReturnData.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return ReturnData.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    If EnsembleViewModel.IncludeArchive Then
                        ' Matching is a case-insensitive prefix test: the filter "ma" keeps
                        ' ExamCode "MATH1" but not "AMA". This branch returns a list, while the
                        ' branch above returns an unevaluated sequence.
                        Return vmLK.Where(Function(x) x.ExamCode.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo).ToList()
                    Else
                        Return vmLK.Where(Function(x) (x.ExamCode.ToLower.StartsWith(LKFilter.ToLower)) AndAlso (Not x.Archive)).Take(EnsembleViewModel.LookupTakeNo).ToList()
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Property vmLK() As ObservableCollection(Of LKPupilExamViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKPupilExamViewModel))
            ' Moves the CollectionChanged handler from the old collection to the new one, so the
            ' replaced collection stops calling ListChanged.
            If Not (m_vmLK Is Nothing) Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If Not (m_vmLK Is Nothing) Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            Me.RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    Sub SetSelected(Index As Integer)
        'Selects correct row in datagrid by index.
        If Index = -1 Then
            ' With -1, the first filtered item that is shown and not archived becomes current, or
            ' Nothing if there is none. Any other index is a position in the filtered view, not in
            ' vmLK.
            Me.CurrentLKModel = vmFilteredLK.Where(Function(x) (x.ShowItem = True) And (x.Archive = False)).FirstOrDefault
        Else
            Me.CurrentLKModel = vmFilteredLK(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)

        ' Searches the full list, not the filtered view; an ID with no match does nothing.
        Dim Model = (From LK In vmLK Where LK.ID = ID).FirstOrDefault
        If Model IsNot Nothing Then Model.LookupChanged()

    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        Dim Proxy = New DataProxy.PupilExamProxy
        Dim ServerReply = Await Proxy.PupilExamLookupAsync(Predicate, UseMaster)
        If ServerReply.Success = False Then
            ' A failed call still leaves an empty collection rather than Nothing, and the failing
            ' reply is returned to the caller unchanged.
            vmLK = New ObservableCollection(Of LKPupilExamViewModel)
        Else

            'maps db models -> viewmodels
            vmLK = New ObservableCollection(Of LKPupilExamViewModel)
            For Each LKModel In ServerReply.ModelList

                vmLK.Add(New LKPupilExamViewModel With {.LKPupilExamModel = LKModel, .ParentCollection = Me})

            Next

        End If

        RaisePropertyChanged("vmFilteredLK")

        If vmLK.Count > 0 Then
            ' Passing -1 makes SetSelected choose the first shown, unarchived item from the
            ' filtered view.
            SetSelected(-1)
        End If

        Return ServerReply
    End Function

End Class
