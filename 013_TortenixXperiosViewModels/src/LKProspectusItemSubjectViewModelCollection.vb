' Holds a lookup list of LKProspectusItemSubjectViewModel items fetched from the server, a
' filtered view of it and the current selection. LoadLookupItemsAsync replaces VMLK, whose setter
' moves the CollectionChanged handler to the new list, then may auto-select through
' SetSelectedAsync, which reads VMFilteredLK, and finally announces VMFilteredLK, since that
' property is computed and has no setter.
Imports System.Collections.ObjectModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKProspectusItemSubjectViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKProspectusItemSubjectViewModel)

#Region "Properties"
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKProspectusItemSubjectViewModel)
        Get
            ' A 36-character filter with a hyphen at position 8 is read as GUID text and matched
            ' exactly against each item's ID string, skipping GetFilteredLKList and the Try below.
            If (Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-") Then Return (From lk As LKProspectusItemSubjectViewModel In VMLK Where lk.ID.ToString = LKFilter)
            Try
                ' Otherwise a non-Nothing result from the inherited GetFilteredLKList takes
                ' priority, the full VMLK is the fallback, and any exception reaches the binding
                ' as Nothing.
                If (VMLK Is Nothing) Then Return Nothing
                Dim ListOverride As IEnumerable(Of LKProspectusItemSubjectViewModel) = GetFilteredLKList()
                If (ListOverride IsNot Nothing) Then Return ListOverride
                Return VMLK
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
    Public Property VMLK As ObservableCollection(Of LKProspectusItemSubjectViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKProspectusItemSubjectViewModel))
            ' Unhooking before the swap keeps the replaced collection from still invoking
            ' ListChanged on this object.
            If (m_vmLK IsNot Nothing) Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If (m_vmLK IsNot Nothing) Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property
#End Region

#Region "Constructor"
    Public Sub New()

    End Sub

#End Region

#Region "GetData"
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Searches the unfiltered VMLK, so items hidden by the filter are still found; no match
        ' means nothing happens.
        Dim LookupVM As LKProspectusItemSubjectViewModel = (From lk As LKProspectusItemSubjectViewModel In VMLK Where lk.ID = ID).FirstOrDefault
        If (LookupVM IsNot Nothing) Then LookupVM.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim Context As ServerLKModelListReplyContext(Of LKProspectusItemSubjectModel) = Await New ProspectusItemSubjectProxy().ProspectusItemSubjectLookupAsync(Predicate)
        ' Both outcomes start from a new collection, so a failed load leaves an empty list rather
        ' than the previous items, and the reply is still returned for the caller to inspect.
        If (Context.Success = False) Then
            Me.VMLK = New ObservableCollection(Of LKProspectusItemSubjectViewModel)
        Else
            Me.VMLK = New ObservableCollection(Of LKProspectusItemSubjectViewModel)
            For Each Lk As LKProspectusItemSubjectModel In Context.ModelList
                Me.VMLK.Add(New LKProspectusItemSubjectViewModel With {.LKProspectusItemSubjectModel = Lk, .ParentCollection = Me})
            Next
        End If
        If (AutoSelect AndAlso VMLK.Count > 0) Then
            Await SetSelectedAsync(-1)
        End If
        RaisePropertyChanged("VMFilteredLK")
        Return Context
    End Function
#End Region


#Region "GetData"

    ''' <summary>
    ''' Select item based on index with filtered list
    ''' </summary>
    ''' <param name="Index">Item index, or -1 for the first shown item that isn't archived.</param>
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        ' Example: if VMFilteredLK yields A archived, B not shown, then C, -1 picks C, and with no
        ' match the selection is Nothing; any other Index counts positions in the filtered
        ' sequence, not in VMLK.
        If (Index = -1) Then
            'Make sure we select filtered item
            Await SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault())
        Else
            'Make sure we select filtered item
            Await SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
        End If
    End Function
#End Region

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

End Class
