' Holds the lookup list of response view models for one screen and tracks the current selection.
' LoadLookupItemsAsync fetches records through the proxy, wraps each in a view model whose
' ParentCollection points back here, and replaces vmLK. It then signals vmFilteredLK and selects
' the first shown, non-archived entry. vmFilteredLK passes the list through the base class filter,
' and SetSelected and RefreshModifiedItem work on the filtered and full lists respectively.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy

Public Class LKVisionObservationSectionResponseViewModelCollection
Inherits LKBaseViewModelCollection


#Region "Properties"

    Private m_vmLK As ObservableCollection(Of LKVisionObservationSectionResponseViewModel)

    Property vmLK As ObservableCollection(Of LKVisionObservationSectionResponseViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKVisionObservationSectionResponseViewModel))
            ' The handler is detached from the old collection before swapping, so a discarded list
            ' no longer calls ListChanged. It is then attached to the new one.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged(NameOf(vmLK))
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKVisionObservationSectionResponseViewModel)
        Get
            ' Nothing means no list has been loaded. A Nothing from GetFilteredLKList means no
            ' filter applies, so the full vmLK is returned. Any exception, including a failed
            ' CType cast, yields Nothing rather than propagating into binding.
            If vmLK Is Nothing Then Return Nothing
            Try
                Dim lks As IEnumerable(Of LKVisionObservationSectionResponseViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKVisionObservationSectionResponseViewModel))
                If lks IsNot Nothing Then
                    Return lks
                End If
                Return vmLK
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property


#End Region


#Region "Methods"

    ''' <summary>
    ''' Set Collection Idx
    ''' </summary>
    ''' <param name="Index"></param>
    Public Sub SetSelected(Index As Integer)
        ' Index -1 means auto-select the first entry with ShowItem set and Archive clear. Any
        ' other index is positional in the filtered list: index 5 on a 3-item list sets
        ' CurrentLKModel to Nothing, as does a Nothing filtered list.
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK?.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK?.ElementAtOrDefault(Index)
        End If
    End Sub


    ''' <summary>
    ''' Refresh ViewModel
    ''' </summary>
    ''' <param name="ID"></param>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Searches the full list, not the filtered one. An unknown ID or an unloaded list leaves
        ' everything untouched.
        vmLK?.Where(Function(LK) LK.ID = ID)?.FirstOrDefault?.LookupChanged("")
    End Sub


#End Region

#Region "Methods"


    ''' <summary>
    ''' Load List Items
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim proxy = New VisionObservationSectionResponseProxy
        Dim Reply = Await proxy.VisionObservationSectionResponseLookupAsync(Predicate, UseMaster)

        ' Both branches install a new collection, so after any call vmLK is never Nothing. On
        ' failure it stays empty.
        If Not Reply.Success Then
            'Fail
            vmLK = New ObservableCollection(Of LKVisionObservationSectionResponseViewModel)
        Else

            vmLK = New ObservableCollection(Of LKVisionObservationSectionResponseViewModel)
            'Loop thru list 

            For Each R In Reply.ModelList
                vmLK.Add(New LKVisionObservationSectionResponseViewModel With {.LKVisionObservationSectionResponseModel = R, .ParentCollection = Me})
            Next

        End If

        ' vmFilteredLK is computed and the vmLK setter raises only its own name, so bound filtered
        ' views need this separate notification.
        RaisePropertyChanged(NameOf(vmFilteredLK))

        ' With zero items, CurrentLKModel keeps its previous value rather than being cleared. The
        ' proxy reply is returned as is, whether it succeeded or failed.
        If vmLK.Count > 0 Then
            SetSelected(-1)
        End If
        Return Reply
    End Function

#End Region

End Class
