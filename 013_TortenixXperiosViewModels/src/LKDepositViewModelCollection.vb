' Holds the deposit lookup list VMLK, loaded through DepositProxy, and exposes a filtered view
' VMFilteredLK that selection works from. LoadLookupItemsAsync replaces VMLK with a new
' collection, which is empty on failure. It then auto-selects if enabled and signals that
' VMFilteredLK changed. The VMLK setter moves the CollectionChanged subscription from the old
' collection to the new one.
Imports System.Collections.ObjectModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKDepositViewModelCollection
    Inherits LKBaseViewModelCollection
    Public Sub New()

    End Sub

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKDepositViewModel)
        Get
            ' A 36-character filter with a hyphen at index 8 that parses as a Guid is matched
            ' against ID exactly, bypassing the text filter.
            Dim FilterID As Guid
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" AndAlso Guid.TryParse(LKFilter, FilterID) Then
                ' Returns Nothing until a list has been loaded, whichever filter branch runs.
                If VMLK Is Nothing Then Return Nothing
                Return VMLK.Where(Function(x) x.ID = FilterID)
            Else
                Try
                    If VMLK Is Nothing Then Return Nothing
                    ' A Nothing result from the inherited GetFilteredLKList means the full VMLK is
                    ' returned. Any exception while filtering yields Nothing instead of
                    ' propagating.
                    Dim FilteredList As IEnumerable(Of LKDepositViewModel) = GetFilteredLKList()
                    If Not FilteredList Is Nothing Then Return FilteredList
                    Return VMLK
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKDepositViewModel)
    Public Property VMLK As ObservableCollection(Of LKDepositViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKDepositViewModel))
            ' The handler is detached from the outgoing collection first, so a replaced list no
            ' longer calls ListChanged on this instance.
            If (Not m_vmLK Is Nothing) Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If (Not m_vmLK Is Nothing) Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

#Region "Functions"
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Locates the item by ID and calls its LookupChanged with an empty string.
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim SERVER_REPLY = Await New DepositProxy().DepositLookupAsync(Predicate)

        If Not SERVER_REPLY.Success Then
            ' Failure still leaves an empty, non-Nothing collection, and the failed reply is
            ' returned so the caller can see it.
            VMLK = New ObservableCollection(Of LKDepositViewModel)
        Else
            VMLK = New ObservableCollection(Of LKDepositViewModel)
            For Each model In SERVER_REPLY.ModelList
                VMLK.Add(New LKDepositViewModel With {.LKDepositModel = model,
                    .ParentCollection = Me})
            Next
        End If

        ' -1 requests the default item and is sent only when there is at least one item.
        If AutoSelect AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)

        ' VMFilteredLK is computed from VMLK, so its change is raised after the rebuild.
        RaisePropertyChanged(NameOf(VMFilteredLK))

        Return SERVER_REPLY
    End Function
#End Region

#Region "SetSelected"

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' The default is the first item in the filtered view that is shown and not archived.
            ' If none qualifies, Nothing is passed on.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault)
        Else
            ' Index counts positions in the filtered view, not in VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function
#End Region

End Class
