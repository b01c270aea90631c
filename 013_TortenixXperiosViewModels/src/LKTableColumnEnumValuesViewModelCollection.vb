' Keeps the list of enum value lookup view models, loads it through the data proxy and picks the
' current item. LoadLookupItemsAsync replaces VMLK with freshly wrapped models, then may
' auto-select and notifies VMFilteredLK, the view derived from VMLK and LKFilter. Index-based
' selection goes through that filtered view, so indexes count filtered positions.
Imports System.Collections.ObjectModel
Imports System.Data.Common
Imports System.Security.Cryptography
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class LKTableColumnEnumValuesViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKTableColumnEnumValuesViewModel)



    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKTableColumnEnumValuesViewModel)
        Get
            ' A 36-character filter with a hyphen at index 8 is read as Guid text and compared
            ' with each item's ID string, which Guid prints in lowercase; any other filter goes to
            ' GetFilteredLKList, falling back to the whole list when that returns Nothing.
            If (LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-") Then
                Return VMLK.Where(Function(x) x.ID.ToString() = LKFilter.ToLower)
            Else
                Try
                    If VMLK Is Nothing Then Return Nothing
                    Dim newFilter = GetFilteredLKList()
                    If (newFilter IsNot Nothing) Then Return newFilter
                    Return VMLK
                Catch ex As Exception
                    Return Nothing
                End Try
            End If


        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKTableColumnEnumValuesViewModel)
        Set(value As ObservableCollection(Of LKTableColumnEnumValuesViewModel))
            ' The handler moves from the old collection to the new one, so a replaced list stops
            ' reporting here and no handler is attached twice.
            If Not m_vmLK Is Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If Not m_vmLK Is Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
        Get
            Return m_vmLK
        End Get
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            ' Index -1 picks the first item that is shown and not archived; an out-of-range index
            ' sets Nothing via ElementAtOrDefault.
            CurrentLKModel = VMFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = VMFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' An ID absent from VMLK is ignored, since FirstOrDefault gives Nothing when no entry
        ' matches.
        VMLK.Where(Function(LK) LK.ID = ID).FirstOrDefault()?.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim reply = Await New TableColumnEnumValuesProxy().TableColumnEnumValuesLookupAsync(Predicate)

        ' Both branches install a new collection, so a failed load leaves an empty list rather
        ' than the old items.
        If (reply.Success = False) Then
            VMLK = New ObservableCollection(Of LKTableColumnEnumValuesViewModel)
        Else
            VMLK = New ObservableCollection(Of LKTableColumnEnumValuesViewModel)
            For Each LK In reply.ModelList
                VMLK.Add(New LKTableColumnEnumValuesViewModel With {.LKTableColumnEnumValuesModel = LK, .ParentCollection = Me})
            Next
        End If


        If AutoSelect = True AndAlso VMLK.Count > 0 Then
            SetSelected(-1)
        End If

        ' The VMLK setter notifies only VMLK, so the derived filtered view is announced here; the
        ' proxy reply itself is returned.
        RaisePropertyChanged("VMFilteredLK")

        Return reply

    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function

End Class
