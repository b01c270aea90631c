Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Holds the lookup list of teacher activities, with a text filter and selection on top of it.
''' </summary>
Public Class LKTeacherActivityViewModelCollection
    Inherits LKBaseViewModelCollection
    ''' <summary>
    ''' This is the main source collection for this ViewModel.
    ''' You can decide to filter or expose the items as needed by the app
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKTeacherActivityViewModel)
    ''' <summary>
    ''' Accessor for the underlying list
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKTeacherActivityViewModel)
        Get
            ' A filter shaped like a Guid string (36 characters, hyphen at index 8) that parses as
            ' a Guid is matched by item ID instead of by text.
            Dim gFilter As Guid
            If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" AndAlso Guid.TryParse(Me.LKFilter, gFilter) Then
                Return Me.VMLK.Where(Function(x) x.ID = gFilter)
            Else
                ' Any exception while filtering yields Nothing rather than propagating to the
                ' binding.
                Try
                    If Me.VMLK Is Nothing Then Return Nothing
                    Dim lstItems As IEnumerable(Of LKTeacherActivityViewModel) = Me.GetFilteredLKList
                    ' A null filtered list means no filter applies, so the full list is returned.
                    If Not lstItems Is Nothing Then Return lstItems
                    Return Me.VMLK
                Catch ex As Exception
                    Return Nothing
                End Try

            End If
        End Get
    End Property
    Public Property VMLK As ObservableCollection(Of LKTeacherActivityViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKTeacherActivityViewModel))
            ' Unhooking the old collection stops a replaced list from still calling ListChanged.
            If Not m_vmLK Is Nothing Then
                ' Unsubscribe
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If Not m_vmLK Is Nothing Then
                ' Subscribe
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            Me.RaisePropertyChanged("VMLK")
        End Set
    End Property
    Private Sub ListChanged(sender As Object, e As EventArgs)
        ' Decide what events you want to handle here
    End Sub
    ''' <summary>
    ''' This is the item refresh per LK item
    ''' You decide how you want to update the collection
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Only the first item with this ID is notified.
        Me.VMLK.Where(Function(x) x.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        'Here you can decide to use the optional parameters to send a filter command to the server
        'or not. You can also refresh the data in some other way if you don't want to load data
        'from the server. Or you can just do nothing.

        Dim objLKModelproxy As New TeacherActivityProxy
        Dim objResult As ServerLKModelListReplyContext(Of LKTeacherActivityModel) = Await objLKModelproxy.TeacherActivityLookupAsync(Predicate)
        If Not objResult.Success Then
            ' On failure the list is replaced by an empty one, so bindings drop earlier items. The
            ' failure reply is still returned below.
            Me.VMLK = New ObservableCollection(Of LKTeacherActivityViewModel)
        Else
            'Compile into OC
            Me.VMLK = New ObservableCollection(Of LKTeacherActivityViewModel)
            For Each objLKModel As LKTeacherActivityModel In objResult.ModelList
                ' Adding after assignment raises CollectionChanged once per item on the new list.
                Me.VMLK.Add(New LKTeacherActivityViewModel With {.LKTeacherActivityModel = objLKModel, .ParentCollection = Me})
            Next
        End If

        ' With -1, the first visible, non-archived item is selected, and only when the list is not
        ' empty.
        If Me.AutoSelect AndAlso Me.VMLK.Count > 0 Then
            Await Me.SetSelectedAsync(-1)
        End If

        ' VMFilteredLK is computed from VMLK, so it needs its own notification after a reload.
        Me.RaisePropertyChanged("VMFilteredLK")
        Return objResult

    End Function


    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

        ' -1 means "first showable, non-archived item". If none matches, Nothing is passed on.
        If Index = -1 Then
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault)
        Else
            ' Index counts positions in the filtered list, not in VMLK.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
        End If

    End Function

End Class
