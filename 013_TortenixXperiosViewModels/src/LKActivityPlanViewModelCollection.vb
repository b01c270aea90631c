' Supplies a lookup list of activity plans that loads lazily from the server. Reading VMFilteredLK
' while VMLK is Nothing starts a background load and returns Nothing for now. LoadLookupItemsAsync
' fills VMLK from the proxy reply, then either auto-selects an item or raises a change notice for
' VMFilteredLK so bound views read it again. FilterChanged clears VMLK, so the next read loads
' again using the current filter text.
Option Explicit On
Option Strict On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Collections.ObjectModel

Public Class LKActivityPlanViewModelCollection
    Inherits LKBaseViewModelCollection

#Region "Public Properties"
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKActivityPlanViewModel)
        Get
            Try
                If VMLK Is Nothing Then
                    If GettingData Then Return Nothing
                    Task.Run(Async Function()
                                 ' A 36-character filter with a hyphen at index 8 is treated as a
                                 ' GUID-shaped key and matched exactly on ActivityPlan. For
                                 ' example, "3f2504e0-4f89-11d3-9a0c-0305e82c3301" has length 36
                                 ' and "-" at index 8.
                                 If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                                     ' Single quotes are doubled so the filter text stays inside
                                     ' the quoted predicate literal.
                                     Await LoadLookupItemsAsync("ActivityPlan = '" & LKFilter.ToLower().Replace("'", "''") & "'")
                                 Else
                                     ' A description prefix search runs only when the large-table
                                     ' load returns False and the filter has at least three
                                     ' characters. With shorter text this branch leaves VMLK as
                                     ' Nothing.
                                     If Not Await LoadLargeTableLKRecordsAsync() AndAlso LKFilter.Length >= 3 Then
                                         Await LoadLookupItemsAsync("ActivityPlanDsc like '" & LKFilter.Replace("'", "''") & "%'")
                                     End If
                                     GettingData = False
                                 End If
                             End Function)
                    ' The caller gets Nothing for now; the change notice raised after loading
                    ' prompts a re-read.
                    Return Nothing
                End If
                Dim localFilteredList As IEnumerable(Of LKContactViewModel) = DirectCast(GetFilteredLKList(), IEnumerable(Of LKContactViewModel))
                If localFilteredList IsNot Nothing Then Return DirectCast(localFilteredList, IEnumerable(Of LKActivityPlanViewModel))
                If XperiosViewModel.IncludeArchive Then
                    Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                Else
                    ' Archived items are dropped unless IncludeArchive is set; both branches cap
                    ' the result at LookupTakeNo items.
                    Return VMLK.Where(Function(x) (Not x.Archive)).Take(XperiosViewModel.LookupTakeNo)
                End If
            Catch ex As Exception
                ' Any error yields Nothing, the same result a caller sees while data is still
                ' loading.
                Return Nothing
            End Try

        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKActivityPlanViewModel)

    Public Property VMLK As ObservableCollection(Of LKActivityPlanViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKActivityPlanViewModel))
            ' The handler moves from the old collection to the new one, so only the current list
            ' is observed.
            If Not IsNothing(m_vmLK) Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If Not IsNothing(m_vmLK) Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged(NameOf(VMLK))
        End Set
    End Property

#End Region

#Region "Public Methods"

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        VMLK.Where(Function(x) (x.ID = ID)).FirstOrDefault().LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        VMLK = Nothing
    End Sub

#End Region

#Region "Async Methods"

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim PlanReply = Await New ActivityPlanProxy().ActivityPlanLookupAsync(Predicate)
        If PlanReply.Success = False Then
            ' On failure an empty collection is still assigned, so VMFilteredLK no longer starts a
            ' reload.
            VMLK = New ObservableCollection(Of LKActivityPlanViewModel)
        Else
            VMLK = New ObservableCollection(Of LKActivityPlanViewModel)
            For Each item In PlanReply.ModelList
                VMLK.Add(New LKActivityPlanViewModel With {.LKActivityPlanModel = item, .ParentCollection = Me})
            Next
        End If
        If AutoSelect AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1) Else RaisePropertyChanged(NameOf(VMFilteredLK))
        Return PlanReply
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        ' Index -1 selects the first item that is shown and not archived. Any other index uses
        ' ElementAtOrDefault, which gives Nothing when the index is out of range.
        If Index = -1 Then Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) (x.ShowItem And (Not x.Archive))).FirstOrDefault) Else Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
    End Function

#End Region

End Class
