Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core

'--------------------------------------
Public Class LKSLARequestChangeViewModelCollection
    Inherits LKBaseViewModelCollection


#Region "Properties"

    ReadOnly Property VMFilteredLK As IEnumerable(Of LKSLARequestChangeViewModel)
        Get
            ' Just a small speed up.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                ' A 36-character filter with a hyphen after the first eight characters is taken as
                ' an identifier in Guid text and matched ignoring case, skipping the text filter.
                Return VMLK.Where(Function(x) String.Equals(x.LKSLARequestChangeModel.ID.ToString, LKFilter, StringComparison.OrdinalIgnoreCase))
            End If
            Try
                Dim vm As IEnumerable(Of LKSLARequestChangeViewModel) = Nothing
                If VMLK Is Nothing Then
                    Return Nothing
                End If
                vm = GetFilteredLKList()
                ' When no filter result comes back, the whole list is shown unfiltered.
                If vm IsNot Nothing Then
                    Return vm
                End If
                Return VMLK
            Catch ex As System.Exception
                Return Nothing
            End Try
        End Get
    End Property

    Property VMLK As ObservableCollection(Of LKSLARequestChangeViewModel)

        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKSLARequestChangeViewModel))
            ' The handler is moved to the new list so a replaced list no longer reports changes
            ' here.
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
    Private m_vmLK As ObservableCollection(Of LKSLARequestChangeViewModel)


#End Region

#Region "Methods"

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Refreshes data in an existing item in the collection. This does not load new data.
    ''' </summary>
    ''' <param name="ID">Unique ID of item to be refreshed.</param>
    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
        ' The ID must be present in VMLK.
        VMLK.Where(Function(x) x.LKSLARequestChangeModel.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub


#Region "LoadData & SetSelected"

    ''' <summary>
    ''' Loads LKSLARequestChanges in Lookup mode.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Threading.Tasks.Task(Of ServerReplyContext)
        Dim ctx = Await New DataProxy.SLARequestChangeProxy().SLARequestChangeLookupAsync(Predicate)
        If Not ctx.Success Then
            ' A failed load leaves an empty list rather than stale entries, and the reply is still
            ' returned.
            VMLK = New ObservableCollection(Of LKSLARequestChangeViewModel)
        Else
            VMLK = New ObservableCollection(Of LKSLARequestChangeViewModel)
            For Each lkmdl In ctx.ModelList
                VMLK.Add(New LKSLARequestChangeViewModel() With {.LKSLARequestChangeModel = lkmdl, .ParentCollection = Me})
            Next
        End If
        'select the first item in the list since no item is selected
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        End If
        RaisePropertyChanged("VMFilteredLK")
        Return ctx
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Threading.Tasks.Task
        If Index = -1 Then
            ' Passes Nothing when every filtered entry is hidden or archived.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem AndAlso x.Archive = False).FirstOrDefault)
        Else
            ' The index counts positions in the filtered sequence, not in VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function
#End Region

#End Region
End Class
'--------------------------------------
