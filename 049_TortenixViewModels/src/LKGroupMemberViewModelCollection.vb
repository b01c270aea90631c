' Loads group member lookup items from the server, wraps each in a view model, and exposes them as
' a full list and a filtered view. LoadLookupItemsAsync replaces VMLK, announces VMFilteredLK,
' then picks a current item through SetSelected. The VMLK setter moves the CollectionChanged
' subscription from the old list to the new one.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels

Public Class LKGroupMemberViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKGroupMemberViewModel)

#Region "Properties: Modal"
    ''' <summary>
    ''' Gives Nothing when VMLK is Nothing or the cast or filter throws; falls back to the whole
    ''' VMLK when the filter gives Nothing.
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKGroupMemberViewModel)
        Get
            If VMLK Is Nothing Then Return Nothing
            Try
                Dim g As IEnumerable(Of LKGroupMemberViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKGroupMemberViewModel))
                If g IsNot Nothing Then Return g
                Return VMLK
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKGroupMemberViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKGroupMemberViewModel))
            ' Unsubscribing first stops a replaced list from still calling ListChanged.
            If m_vmLK IsNot Nothing Then _
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then _
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Sub SetSelected(ByVal Index As Integer)
        ' With -1, picks the first shown, non-archived item, or Nothing if there is none; other
        ' values index into the filtered view.
        If Index = -1 Then
            CurrentLKModel = (From x As LKGroupMemberViewModel In VMFilteredLK Where x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = VMFilteredLK(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ByVal ID As System.Guid)
        ' Searches the unfiltered list, so hidden items refresh too; an unknown ID does nothing.
        Dim c = (From LK As LKGroupMemberViewModel In VMLK Where (LK.ID = ID)).FirstOrDefault
        If c IsNot Nothing Then c.LookupChanged("")
    End Sub

#End Region

#Region "Public Methods: Load Data"
    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim proxy As GroupMemberProxy
        Dim result As ServerLKModelListReplyContext(Of LKGroupMemberModel)

        proxy = New GroupMemberProxy
        result = Await proxy.GroupMemberLookupAsync(Predicate, UseMaster)

        ' On failure the list is still replaced with an empty one, dropping earlier items.
        If result.Success = False Then
            VMLK = New ObservableCollection(Of LKGroupMemberViewModel)
        Else
            VMLK = New ObservableCollection(Of LKGroupMemberViewModel)
            For Each LK As LKGroupMemberModel In result.ModelList
                Dim VM As New LKGroupMemberViewModel
                VM.LKGroupMemberModel = LK
                VM.ParentCollection = Me
                VMLK.Add(VM)
            Next
        End If

        ' Raised by hand because the filtered view is computed from VMLK and has no setter.
        RaisePropertyChanged("VMFilteredLK")

        If VMLK.Count > 0 Then SetSelected(-1)

        Return result
    End Function

#End Region


End Class
