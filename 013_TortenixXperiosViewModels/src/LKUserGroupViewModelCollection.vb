' Holds the user-group lookup entries and supplies the filtered view that lookup controls bind to.
' LoadLookupItemsAsync replaces VMLK with view models built from UserGroupProxy results. It may
' then auto-select an entry and afterwards raises a notification for VMFilteredLK, because
' assigning VMLK notifies only VMLK. VMFilteredLK and GetFilteredLKList share the rule of a
' case-insensitive prefix match on UserGroupDsc, with archived entries excluded unless
' XperiosViewModel.IncludeArchive is set. SetSelectedAsync picks from the filtered view, not from
' the full list.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Public Class LKUserGroupViewModelCollection
    Inherits LKBaseViewModelCollection

    Sub New()

    End Sub

    ''' <summary>
    ''' Example: with filter "adm", IncludeArchive False and LookupTakeNo 10, the result is the
    ''' first 10 non-archived entries whose description starts with "adm" in any case. An exception
    ''' inside the Try returns Nothing.
    ''' </summary>
    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKUserGroupViewModel)
        Get
            ' A 36-character filter with "-" at index 8 has the shape of a GUID string. This
            ' branch returns every entry whose ID matches it case-insensitively, ignoring
            ' IncludeArchive and LookupTakeNo.
            If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" Then
                Return Me.VMLK.Where(Function(x) String.Equals(x.ID.ToString(), Me.LKFilter, StringComparison.OrdinalIgnoreCase))
            End If
            Try
                If Me.VMLK Is Nothing Then Return Nothing
                ' The cast succeeds because GetFilteredLKList's Where over VMLK yields
                ' LKUserGroupViewModel items. Archived entries are filtered a second time below in
                ' case an override returns them.
                Dim listToCheck As IEnumerable(Of LKUserGroupViewModel) = CType(Me.GetFilteredLKList, IEnumerable(Of LKUserGroupViewModel))
                If listToCheck IsNot Nothing Then
                    If XperiosViewModel.IncludeArchive Then
                        Return listToCheck.Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return listToCheck.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                    End If
                Else
                    If XperiosViewModel.IncludeArchive Then
                        Return Me.VMLK.Where(Function(x) x.UserGroupDsc.ToLower.StartsWith(Me.LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return Me.VMLK.Where(Function(x) x.Archive = False AndAlso x.UserGroupDsc.ToLower.StartsWith(Me.LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                    End If
                End If

            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property


    Private m_vmLK As ObservableCollection(Of LKUserGroupViewModel)
    ''' <summary>
    ''' The setter detaches ListChanged from the old collection before attaching it to the new one,
    ''' so only the current collection stays subscribed.
    ''' </summary>
    Public Property VMLK() As ObservableCollection(Of LKUserGroupViewModel)
        Get
            Return Me.m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKUserGroupViewModel))

            If Me.m_vmLK IsNot Nothing Then RemoveHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged

            Me.m_vmLK = value

            If Me.m_vmLK IsNot Nothing Then AddHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged

            Me.RaisePropertyChanged("VMLK")

        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
        '  wenn das grid gebunden ist, mache nixds - die Collection wird von außen gefüllt
        '  handelt es sich um ein item-Control, so muss set manuell meine View Models setzen
    End Sub


    ''' <summary>
    ''' Only the first entry with a matching ID is notified, and an unknown ID is silently ignored.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ByVal ID As System.Guid)
        Dim l As LKUserGroupViewModel
        l = Me.VMLK.Where(Function(x) x.ID = ID).FirstOrDefault

        If l IsNot Nothing Then l.LookupChanged("")
    End Sub

    ''' <summary>
    ''' The query is deferred, so LKFilter and IncludeArchive are read when the result is
    ''' enumerated, not when this is called.
    ''' </summary>
    Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)

        If XperiosViewModel.IncludeArchive Then
            Return Me.VMLK.Where(Function(x) x.UserGroupDsc.ToLower.StartsWith(Me.LKFilter.ToLower))
        Else
            Return Me.VMLK.Where(Function(x) x.Archive = False AndAlso x.UserGroupDsc.ToLower.StartsWith(Me.LKFilter.ToLower))
        End If
    End Function


    ''' <summary>
    ''' VMLK is replaced in both branches, so a failed lookup leaves an empty list rather than the
    ''' previous entries. Each view model gets this collection as ParentCollection. The reply is
    ''' returned unchanged so the caller can check Success.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "") As Task(Of ServerReplyContext)
        Dim rc As ServerLKModelListReplyContext(Of Tortenix.Xperios.Models.LKUserGroupModel) = Await New UserGroupProxy().UserGroupLookupAsync(Predicate)
        If Not rc.Success Then
            Me.VMLK = New ObservableCollection(Of LKUserGroupViewModel)
        Else
            Me.VMLK = New ObservableCollection(Of LKUserGroupViewModel)
            For Each m As Models.LKUserGroupModel In rc.ModelList
                Me.VMLK.Add(New LKUserGroupViewModel With {.LKUserGroupModel = m, .ParentCollection = Me})
            Next
        End If

        ' Auto-selection runs before VMFilteredLK is announced, using index -1.
        If AutoSelect AndAlso Me.VMLK.Count > 0 Then Await SetSelectedAsync(-1)

        Me.RaisePropertyChanged("VMFilteredLK")
        Return rc
    End Function

    ''' <summary>
    ''' Index -1 selects the filtered entry whose ID equals Guid.Empty. Any other index is taken
    ''' from the filtered view, and an index out of range passes Nothing to
    ''' SetCurrentLKViewModelAsync.
    ''' </summary>
    Public Overrides Async Function SetSelectedAsync(ByVal Index As Integer) As Task
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.ID = Guid.Empty).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(Me.VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function

End Class
