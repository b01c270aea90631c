Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Public Class LKPupilExamViewModelCollection
    Inherits LKBaseViewModelCollection
    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKPupilExamViewModel)
        Get
            'This attempt to create a filtered list of lookups FIRST filters out the archive (unless we are searching for one!),
            'then orders the list according to the user choice
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                ' A filter shaped like a GUID (36 characters, hyphen at index 8) skips archive
                ' hiding and the LookupTakeNo cap, so archived matches are returned too.
                Return VMLK.Where(Function(x) x.ExamCode.ToLower().StartsWith(LKFilter.ToLower))
            Else
            Try
                If VMLK Is Nothing Then Return Nothing
                Dim lFiltered As IEnumerable(Of LKPupilExamViewModel) = GetFilteredLKList()
                If lFiltered IsNot Nothing Then
                    If XperiosViewModel.IncludeArchive Then Return lFiltered.Take(XperiosViewModel.LookupTakeNo)
                    ' Archived entries are removed before Take, so the cap counts only entries
                    ' that will be shown.
                    Return lFiltered.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                Else
                    ' If the list isn't sortable, we'll just return what's there
                    If XperiosViewModel.IncludeArchive Then Return VMLK.Where(Function(x) x.ExamCode.ToLower().StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                    Return VMLK.Where(Function(x) x.ExamCode.ToLower().StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                End If
            Catch ex As Exception
                'Ensure that lookup update doesn't crash
                Return Nothing
            End Try
            End If
        End Get
    End Property
    Public Sub New()

    End Sub
    Private m_vmLK As ObservableCollection(Of LKPupilExamViewModel)
    Public Property VMLK() As ObservableCollection(Of LKPupilExamViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKPupilExamViewModel))
            ' Unhook the old collection first so a replaced list no longer calls ListChanged on
            ' this object.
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
    Private Sub ListChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Only the first entry with this ID is refreshed; no match does nothing.
        Dim lTreeItem As LKPupilExamViewModel = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
        If lTreeItem IsNot Nothing Then lTreeItem.LookupChanged("")
    End Sub
    ''' <summary>
    ''' Lookup reload function
    ''' </summary>
    ''' <param name="Predicate">This string is used to replace the * filter that selects the subset of all Lookups to be returned</param>
    ''' <returns></returns>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim lResult As ServerLKModelListReplyContext(Of Tortenix.Xperios.Models.LKPupilExamModel) = Await New PupilExamProxy().PupilExamLookupAsync(Predicate)

        If lResult.Success = False Then
            ' A failed load leaves an empty list rather than stale results; the failed reply is
            ' still returned to the caller.
            VMLK = New ObservableCollection(Of LKPupilExamViewModel)
        Else
            'Otherwise we can clean up and add in all of the records from the Client Data Context
            VMLK = New ObservableCollection(Of LKPupilExamViewModel)
            For Each lModel As Tortenix.Xperios.Models.LKPupilExamModel In lResult.ModelList
                VMLK.Add(New LKPupilExamViewModel With {.LKPupilExamModel = lModel, .ParentCollection = Me})
            Next
        End If
        'And now set the selected item
        If AutoSelect AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)
        ' VMFilteredLK is computed on each read, so it must be re-announced after VMLK is
        ' replaced.
        RaisePropertyChanged("VMFilteredLK")
        'Return the result
        Return lResult
    End Function
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        ' Index -1 picks the first shown, non-archived item. Any other index points into the
        ' filtered, capped list, not into VMLK.
        Dim lSelected As LKPupilExamViewModel = If(Index = -1, VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault, VMFilteredLK(Index))
        Await SetCurrentLKViewModelAsync(lSelected)
    End Function
End Class
