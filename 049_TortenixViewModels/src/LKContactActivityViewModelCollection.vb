' Holds the contact-activity lookup list for a view and serves a filtered, size-limited view of
' it. Reading vmFilteredLK while the list is empty starts a background server search by subject
' prefix; LoadLookupItemsAsync then fills vmLK, wraps each model in a view model, refreshes the
' filtered view and selects a first item. FilterChanged clears the list so the next read searches
' again. m_LoadingFilter is shared between the reading thread and the background search so a
' search for the same filter is not started twice.
Imports Tortenix.Models
Imports System.Collections.ObjectModel
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core

Public Class LKContactActivityViewModelCollection
    Inherits LKBaseViewModelCollection


#Region " Properties "
    Private m_vmLK As ObservableCollection(Of LKContactActivityViewModel)
    ''' <summary>
    ''' Filter text of the search now running, or Nothing when none is running.
    ''' </summary>
    Private m_LoadingFilter As String

    Public Property vmLK As ObservableCollection(Of LKContactActivityViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKContactActivityViewModel))
            ' Detaches from the old collection before replacing it, so a discarded list no longer
            ' calls ListChanged.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property

#End Region

#Region "Code"
    Private Sub ListChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            ' Index -1 means choose the first visible, non-archived item in the filtered view.
            Me.CurrentLKModel = Me.vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            Me.CurrentLKModel = Me.vmFilteredLK(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)

        If Me.vmLK Is Nothing Then Return
        ' Does nothing if the list is not loaded or has no item with this ID.
        Dim LK = Me.vmLK.Where(Function(dd) dd.ID = ID).FirstOrDefault
        If LK IsNot Nothing Then LK.LookupChanged("")

    End Sub

    Public Overrides Sub FilterChanged()
        Me.vmLK = Nothing 'this will trigger a search for new values anytime filter changes
    End Sub


#End Region

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKContactActivityViewModel)
        Get
            ' Returns Nothing while no list is loaded, so the view shows nothing until the
            ' background search raises vmFilteredLK again.
            Try
                '***********************************************************************************
                'If this is the first time and the table is large. . . . just display the top items
                '***********************************************************************************
                If Me.vmLK Is Nothing Then
                    If Not LoadLargeTableLKRecords() Then
                        ' A server search starts only once the filter has at least three
                        ' characters. Single quotes are doubled for the query text, so O'Br
                        ' becomes Subject like 'O''Br%'.
                        ' Reads made while a search for the same filter is running start no other.
                        If Me.LKFilter.Length >= 3 AndAlso Me.LKFilter <> m_LoadingFilter Then
                            ' Copies the filter to a local, so later edits to LKFilter do not
                            ' change the query or the check in Finally.
                            Dim Filter As String = Me.LKFilter
                            m_LoadingFilter = Filter
                            Task.Run(Async Function()
                                         Try
                                             Await Me.LoadLookupItemsAsync("Subject like '" & Filter.Replace("'", "''") & "%'", False)
                                         Finally
                                             ' Clears the marker only if no newer filter has taken
                                             ' its place, so a newer search stays recorded.
                                             If m_LoadingFilter = Filter Then m_LoadingFilter = Nothing
                                         End Try
                                         Me.RaisePropertyChanged("vmFilteredLK")
                                     End Function).ConfigureAwait(False)
                        End If
                    End If
                    Return Nothing
                End If


                '***********************************************************************************
                'If we have any locally stored items that begin with the filter characters, then
                'just return those
                '***********************************************************************************
                Dim LK As IEnumerable(Of LKContactActivityViewModel) = Me.GetFilteredLKList
                ' Locally matched items take precedence over the plain first-N fallback below.
                If LK IsNot Nothing Then Return LK

                '***********************************************************************************
                'We haven't found any, so lets find some
                '***********************************************************************************
                If EnsembleViewModel.IncludeArchive Then
                    Return Me.vmLK.Take(EnsembleViewModel.LookupTakeNo)
                Else
                    ' For example, with LookupTakeNo 50 and 200 loaded items of which 30 are
                    ' archived, this returns the first 50 of the 170 non-archived items.
                    Return Me.vmLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                End If


            Catch ex As Exception
                ' Any error while filtering shows as an empty view, the same as a list that is not
                ' loaded.
                Return Nothing
            End Try
        End Get
    End Property

#Region " Data Access "

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        Dim Proxy As New ContactActivityProxy
        Dim ReplyContext As ServerLKModelListReplyContext(Of LKContactActivityModel) = Await Proxy.ContactActivityLookupAsync(Predicate, UseMaster)
        If ReplyContext.Success = False Then
            ' A failed reply still sets an empty, non-Nothing list, so later reads of vmFilteredLK
            ' take the local-filter path instead of starting the search again.
            Me.vmLK = New ObservableCollection(Of LKContactActivityViewModel)
        Else
            Me.vmLK = New ObservableCollection(Of LKContactActivityViewModel)
            For Each lkm As LKContactActivityModel In ReplyContext.ModelList
                Dim LK As New LKContactActivityViewModel
                LK.LKContactActivityModel = lkm
                ' Links each item back to this collection.
                LK.ParentCollection = Me
                Me.vmLK.Add(LK)
            Next
        End If

        Me.RaisePropertyChanged("vmFilteredLK")

        ' Runs after the list is filled, so index -1 picks from the new items.
        If Me.vmLK.Count > 0 Then Me.SetSelected(-1)

        Return ReplyContext

    End Function
#End Region

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)

        ' Returns a new reply context without calling the server; nothing is loaded here.
        Dim rc As ServerReplyContext = Await Task.FromResult(New ServerReplyContext)
        Return rc


    End Function

End Class
