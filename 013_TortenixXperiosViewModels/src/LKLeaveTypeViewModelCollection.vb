' Holds the leave type lookup list. LoadLookupItemsAsync fetches models from LeaveTypeProxy and
' wraps each one in an LKLeaveTypeViewModel that points back to this collection. VMFilteredLK
' derives the visible subset from LKFilter and from the archive and size settings on
' XperiosViewModel. SetSelectedAsync picks an item from that subset, and replacing VMLK moves the
' CollectionChanged handler to the new list.
Imports System.Collections.ObjectModel
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class LKLeaveTypeViewModelCollection
   Inherits LKBaseViewModelCollection
    
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' A filter of 36 characters with "-" at index 8 is taken as a Guid and compared exactly with
    ''' ID.ToString, which produces lowercase hyphenated text. That branch skips both the archive
    ''' filter and the LookupTakeNo limit.
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKLeaveTypeViewModel)
        Get
            ' just a quick hack to allow lookup by ID if passed a guid, a bit of a hack but 5 minute fix for now
            If VMLK IsNot Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) x.ID.ToString = LKFilter)
            End If

            ' The Try covers only building the query, such as GetFilteredLKList or the cast. LINQ
            ' runs the Where lambdas later, when the result is enumerated outside this handler.
            Try
                If VMLK Is Nothing Then Return Nothing
                Dim FilteredList As IEnumerable(Of LKLeaveTypeViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKLeaveTypeViewModel))
                If FilteredList IsNot Nothing Then
                    If XperiosViewModel.IncludeArchive = True Then Return FilteredList.Take(XperiosViewModel.LookupTakeNo)
                    Return FilteredList.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                Else
                    ' Without a base-filtered list, an item matches when LeaveTypeDsc starts with
                    ' LKFilter, ignoring case; for example, "an" matches "Annual". An empty filter
                    ' matches every item.
                    If XperiosViewModel.IncludeArchive = True Then Return VMLK.Where(Function(x) x.LeaveTypeDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                    Return VMLK.Where(Function(x) x.LeaveTypeDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKLeaveTypeViewModel)
    Public Property VMLK As ObservableCollection(Of LKLeaveTypeViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKLeaveTypeViewModel))
            ' The handler is detached from the old collection before replacement so that list no
            ' longer calls into this object.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged

            m_vmLK = value

            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            Call RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Requires VMLK to be loaded and to contain an item with this ID; otherwise FirstOrDefault
        ' yields Nothing and the call throws.
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Tasks.Task(Of ServerReplyContext)
        Dim serverReply = Await New DataProxy.LeaveTypeProxy().LeaveTypeLookupAsync(Predicate)

        ' Both outcomes replace VMLK, so a failed load leaves an empty list rather than the
        ' previous items. The server reply is returned either way.
        If serverReply.Success = False Then
            VMLK = New ObservableCollection(Of LKLeaveTypeViewModel)
        Else
            VMLK = New ObservableCollection(Of LKLeaveTypeViewModel)
            For Each Model In serverReply.ModelList
                VMLK.Add(New LKLeaveTypeViewModel With {.LKLeaveTypeModel = Model, .ParentCollection = Me})
            Next
        End If

        ' Selection runs before VMFilteredLK is announced, so it reads the freshly loaded list.
        If AutoSelect = True AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1) ' auto selects the first item, is fine the collection is already refreshed
        End If

        Call RaisePropertyChanged("VMFilteredLK")
        Return serverReply
    End Function

    ''' <summary>
    ''' An index of -1 selects the first non-archived item of the filtered list, and passes Nothing
    ''' when there is none.
    ''' </summary>
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        '// index control
        If Index = -1 Then
            ' pick first item that isnt archive
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.Archive = False).FirstOrDefault)
        Else
            ' Index counts positions in VMFilteredLK, not VMLK. VB indexes the sequence through
            ' ElementAtOrDefault, so an index past its end passes Nothing.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function


End Class
