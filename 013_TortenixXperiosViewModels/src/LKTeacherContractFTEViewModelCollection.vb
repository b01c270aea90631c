' Loads teacher contract FTE lookup items from the server into an observable list of item view
' models and exposes a filtered view of them. LoadLookupItemsAsync replaces VMLK, may auto-select
' an item, and then raises a change for VMFilteredLK. VMFilteredLK either matches one item by ID
' text or defers to the base filter. SetSelectedAsync passes an item from that filtered view to
' the base class.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKTeacherContractFTEViewModelCollection
    Inherits LKBaseViewModelCollection

    '***** Properties *****
    '**********************
    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKTeacherContractFTEViewModel)
        Get
            ' A filter 36 characters long with '-' at position 8 is read as a Guid; Guid.ToString
            ' gives lowercase text, so the match is exact and case-sensitive.
            If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" Then
                Return Me.VMLK.Where(Function(x) x.ID.ToString = Me.LKFilter)
            Else
                ' An exception in the filter yields Nothing, and a Nothing filter result falls
                ' back to the whole list.
                Try
                    If Me.VMLK Is Nothing Then Return Nothing
                    Dim lcList = Me.GetFilteredLKList
                    If lcList IsNot Nothing Then Return lcList
                    Return Me.VMLK
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKTeacherContractFTEViewModel)
    Public Property VMLK() As ObservableCollection(Of LKTeacherContractFTEViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal Value As ObservableCollection(Of LKTeacherContractFTEViewModel))
            ' The handler is removed from the old collection before the swap, so a replaced
            ' collection stops calling ListChanged.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = Value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    '***** Events *****
    '******************
    Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub


    '***** Methods *****
    '*******************
    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        Dim lcCurLK = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault()
        ' Only the item with the matching ID is told to refresh; an unknown ID does nothing.
        If lcCurLK IsNot Nothing Then lcCurLK.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "") As Task(Of ServerReplyContext)

        'Load List
        Dim lcSvrReply = Await New TeacherContractFTEProxy().TeacherContractFTELookupAsync(Predicate)
        ' Both branches install a new list, so a failed load leaves an empty list; the failed
        ' reply is still returned.
        If lcSvrReply.Success = False Then
            Me.VMLK = New ObservableCollection(Of LKTeacherContractFTEViewModel)
        Else
            Me.VMLK = New ObservableCollection(Of LKTeacherContractFTEViewModel)
            For Each lcItem In lcSvrReply.ModelList
                Me.VMLK.Add(New LKTeacherContractFTEViewModel With {.LKTeacherContractFTEModel = lcItem, .ParentCollection = Me})
            Next
        End If

        'Set selected
        If Me.AutoSelect AndAlso Me.VMLK.Count > 0 Then Await Me.SetSelectedAsync(-1)
        'Notify of load
        Me.RaisePropertyChanged("VMFilteredLK")

        Return lcSvrReply
    End Function

    Public Overrides Async Function SetSelectedAsync(ByVal Index As Integer) As Task
        ' With -1 the first visible, non-archived item in the filtered view is chosen; if none
        ' qualifies, Nothing is passed to the base.
        If Index = -1 Then
            Await MyBase.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.ShowItem = True AndAlso x.Archive = False).FirstOrDefault())
        Else
            Await MyBase.SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
        End If
    End Function
End Class
