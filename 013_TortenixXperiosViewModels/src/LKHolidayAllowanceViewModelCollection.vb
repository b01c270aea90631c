Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Collections.ObjectModel

Public Class LKHolidayAllowanceViewModelCollection
    Inherits LKBaseViewModelCollection

#Region "Constructors"

    ''' <summary>
    ''' Default constructor, initializes a new instance of the LKHolidayAllowanceViewModelCollection class.
    ''' </summary>
    Public Sub New()

    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Gets the filtered collection of items in the lookup based on the current filter criteria. If the filter is a GUID, returns the matching item. Otherwise, applies additional filters and returns the filtered collection.
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKHolidayAllowanceViewModel)
        Get
            ' A 36-character filter with a hyphen at index 8 is taken to be a GUID string and
            ' matches at most the item with that ID; any other text goes to the general filter
            ' below.
            If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(u) u.ID = Guid.Parse(Me.LKFilter))
            Else
                Try
                    ' Before any list has been loaded the filtered view is Nothing, not an empty
                    ' sequence.
                    If VMLK Is Nothing Then Return Nothing
                    Dim tmp As IEnumerable(Of LKHolidayAllowanceViewModel) = GetFilteredLKList()
                    ' A Nothing result from GetFilteredLKList means no extra filter applies, so
                    ' the whole list is shown.
                    If tmp IsNot Nothing Then Return tmp
                    Return VMLK
                Catch ex As Exception
                    ' Any failure while filtering also yields Nothing.
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKHolidayAllowanceViewModel)
    ''' <summary>
    ''' The observable collection of available items for collection.
    ''' </summary>
    Public Property VMLK As ObservableCollection(Of LKHolidayAllowanceViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKHolidayAllowanceViewModel))
            ' Detach from the old collection first, so a replaced list no longer raises
            ' ListChanged and the handler is never attached twice.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

#End Region

    ''' <summary>
    ''' Refreshes the modified item in the lookup collection based on the specified GUID.
    ''' </summary>
    ''' <param name="ID">The GUID of the item to be refreshed.</param>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' The ID must be in VMLK; FirstOrDefault gives Nothing otherwise and the call on it fails.
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim tmp As ServerLKModelListReplyContext(Of LKHolidayAllowanceModel) = Await New DataProxy.HolidayAllowanceProxy().HolidayAllowanceLookupAsync(Predicate)
        ' A failed load still replaces the list with an empty collection, so the old items are
        ' cleared.
        If Not tmp.Success Then
            Me.VMLK = New ObservableCollection(Of LKHolidayAllowanceViewModel)
        Else
            Me.VMLK = New ObservableCollection(Of LKHolidayAllowanceViewModel)
            For Each lk In tmp.ModelList
                Me.VMLK.Add(New LKHolidayAllowanceViewModel() With {.LKHolidayAllowanceModel = lk, .ParentCollection = Me})
            Next
        End If
        ' -1 picks the first shown, non-archived item of the filtered view.
        If Me.AutoSelect AndAlso Me.VMLK.Count > 0 Then Await SetSelectedAsync(-1)
        ' Raised after VMLK and the selection are set, so the filtered view is read from the new
        ' list.
        RaisePropertyChanged("VMFilteredLK")
        Return tmp
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem() And Not x.Archive).FirstOrDefault)
            Return
        End If
        ' Index counts positions in the filtered view, not in VMLK.
        Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
    End Function

End Class
