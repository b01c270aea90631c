Imports System.Collections.ObjectModel
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>
''' Lookup collection of local authorities. vmLK holds every loaded item and vmFilteredLK gives the
''' filtered, size-limited view that selection works on.
''' </summary>
Public Class LKLocalAuthorityViewModelCollection
    Inherits LKBaseViewModelCollection

    Public Sub New()
        MyBase.New()
    End Sub

#Region "Variables"

    ' Variables

    Private m_vmLK As ObservableCollection(Of LKLocalAuthorityViewModel)

#End Region

#Region "Properties"

    ' Readonly properties

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKLocalAuthorityViewModel)
        Get
            ' Before any load there is no list, so the filtered view is Nothing rather than empty.
            If vmLK Is Nothing Then Return Nothing
            Try
                ' When no filtered list comes back, the name-prefix filter below on LKFilter is
                ' used instead.
                Dim ReturnList As IEnumerable(Of LKLocalAuthorityViewModel) = GetFilteredLKList()
                If ReturnList IsNot Nothing Then ' Filtered list of some type - Return a new collection with some source data items
                    If EnsembleViewModel.IncludeArchive = True Then
                        ' Take caps the result. With LookupTakeNo = 20 and 35 matches, only the
                        ' first 20 in list order are returned.
                        Return ReturnList.Take(EnsembleViewModel.LookupTakeNo) ' Return the filtered list including archived items
                    Else
                        Return ReturnList.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo) ' Return the filtered list with some source data items (IE: Return a list of every valid code)
                    End If
                Else ' NO filter applied to any data - Return a new collection with some source data items
                    If EnsembleViewModel.IncludeArchive = True Then
                        ' Both sides are lowered, so the prefix match ignores case.
                        Return vmLK.Where(Function(x) x.LocalAuthorityDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo) ' Return the filtered list including archived items
                    Else
                        Return vmLK.Where(Function(x) x.LocalAuthorityDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                ' Any failure gives Nothing, for example a Nothing LocalAuthorityDsc or LKFilter
                ' throwing in ToLower.
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Retrieves or sets the list of lookups (no filter)
    ''' NOTE: Use vmFilteredLK to include the filter. 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property vmLK As ObservableCollection(Of LKLocalAuthorityViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKLocalAuthorityViewModel))
            ' The old collection is unhooked before it is replaced, so a discarded collection no
            ' longer calls ListChanged on this object.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("vmLK")
        End Set
    End Property

#End Region ' Properties


#Region "Functions"

    ''' <summary>
    ''' Handle list of lookup items changing
    ''' </summary>
    Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub
    ''' <summary>
    ''' Sets the index based on the index of the lookup in the list
    ''' </summary>
    Public Sub SetSelected(ByVal Index As Integer)
        ' -1 picks a default: the first shown, unarchived item in the filtered, capped view, or
        ' Nothing if there is none.
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            ' Index is a position in vmFilteredLK, not in vmLK.
            CurrentLKModel = vmFilteredLK(Index)
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the data for the specified ID in the lookup
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <remarks></remarks>
    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        ' The ID must be in vmLK. Otherwise FirstOrDefault yields Nothing and the call throws.
        vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub

#End Region ' Functions


#Region "Data Functions"

    ''' <summary>
    ''' Retrieves a list of lookups of the created type and populates the list
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim Proxy As New LocalAuthorityProxy

        Dim Reply = Await Proxy.LocalAuthorityLookupAsync(Predicate, UseMaster)

        If Reply.Success = False Then
            ' A failed load still replaces the list with an empty one, so old items are cleared
            ' and vmLK is not Nothing afterwards.
            vmLK = New ObservableCollection(Of LKLocalAuthorityViewModel)
        Else
            vmLK = New ObservableCollection(Of LKLocalAuthorityViewModel)
            For Each model In Reply.ModelList
                Dim vm As New LKLocalAuthorityViewModel
                vm.LKLocalAuthorityModel = model
                vm.ParentCollection = Me
                vmLK.Add(vm)
            Next
        End If
        ' vmFilteredLK is computed, and setting vmLK only raises "vmLK", so the filtered view is
        ' announced here.
        RaisePropertyChanged("vmFilteredLK")

        ' After an empty or failed load, CurrentLKModel keeps whatever value it had before.
        If vmLK.Count > 0 Then SetSelected(-1)
        Return Reply
    End Function

#End Region ' Data Functions

End Class
