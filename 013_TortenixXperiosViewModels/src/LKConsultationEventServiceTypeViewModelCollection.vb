' Keeps a lookup list of consultation event service type view models, loaded through
' ConsultationEventServiceTypeProxy, and shows a capped, filtered view of it. LoadLookupItemsAsync
' replaces VMLK with a new collection built from the reply's models. Each item points back to this
' collection as its parent. If AutoSelect is set, it then selects an item and raises a change
' notice for VMFilteredLK. Selection and filtering both read VMLK, so items must be loaded before
' selection.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Public Class LKConsultationEventServiceTypeViewModelCollection : Inherits LKBaseViewModelCollection
    Public Sub New()

    End Sub

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKConsultationEventServiceTypeViewModel)
        Get
            ' A 36-character filter with "-" at position 8 is taken as identifier text, so no text
            ' filtering is applied and only the first LookupTakeNo items are returned.
            If (Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-") Then
                Return (From x As LKConsultationEventServiceTypeViewModel In Me.VMLK Take XperiosViewModel.LookupTakeNo)
            Else
                Try
                    If Me.VMLK Is Nothing Then Return Nothing
                    ' If GetFilteredLKList returns Nothing, the first LookupTakeNo items of the
                    ' unfiltered list are returned instead.
                    Dim b As IEnumerable(Of LKConsultationEventServiceTypeViewModel) = Me.GetFilteredLKList()
                    If b IsNot Nothing Then
                        Return (From x As LKConsultationEventServiceTypeViewModel In b Take XperiosViewModel.LookupTakeNo).ToList()
                    Else
                        Return (From x As LKConsultationEventServiceTypeViewModel In Me.VMLK Take XperiosViewModel.LookupTakeNo).ToList()
                    End If
                Catch ex As Exception
                    ' Any exception raised while filtering gives Nothing rather than an empty
                    ' list, so callers must handle Nothing.
                    Return Nothing
                End Try

            End If
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKConsultationEventServiceTypeViewModel)
    Public Property VMLK As ObservableCollection(Of LKConsultationEventServiceTypeViewModel)
        Get
            Return Me.m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKConsultationEventServiceTypeViewModel))
            ' The handler is removed from the old collection before it is replaced, so the old
            ' collection keeps no reference to this object.
            If Not Me.m_vmLK Is Nothing Then
                RemoveHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            Me.m_vmLK = value

            If Not Me.m_vmLK Is Nothing Then
                AddHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            Me.RaisePropertyChanged("VMLK")
        End Set
    End Property
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Only the first item with a matching ID is refreshed, and an unknown ID does nothing.
        Dim item = (From x As LKConsultationEventServiceTypeViewModel In Me.VMLK Where x.ID = ID).FirstOrDefault
        If item IsNot Nothing Then
            item.LookupChanged("")
        End If
    End Sub
#Region "LKMETHODS"
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim reply As ServerLKModelListReplyContext(Of Models.LKConsultationEventServiceTypeModel) = Await New ConsultationEventServiceTypeProxy().ConsultationEventServiceTypeLookupAsync(Predicate)
        ' A failed reply still replaces VMLK with an empty collection, which clears the earlier
        ' items. The reply is returned so the caller can check Success.
        If Not reply.Success Then
            Me.VMLK = New ObservableCollection(Of LKConsultationEventServiceTypeViewModel)
        Else
            Me.VMLK = New ObservableCollection(Of LKConsultationEventServiceTypeViewModel)
            For Each item In reply.ModelList
                Me.VMLK.Add(New LKConsultationEventServiceTypeViewModel() With {.LKConsultationEventServiceTypeModel = item, .ParentCollection = Me})
            Next
        End If
        If Me.AutoSelect AndAlso VMLK.Count > 0 Then
            ' Passing -1 asks SetSelectedAsync to pick the first visible, non-archived item.
            Await Me.SetSelectedAsync(-1)
        End If
        Me.RaisePropertyChanged("VMFilteredLK")
        Return reply
    End Function
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        ' With -1, the first filtered item with ShowItem true and Archive false is chosen. Any
        ' other index reads VMFilteredLK directly, and ElementAtOrDefault gives Nothing when the
        ' index is out of range, for example index 5 on a 3-item list.
        If (Index = -1) Then
            Await Me.SetCurrentLKViewModelAsync((From x As LKConsultationEventServiceTypeViewModel In Me.VMFilteredLK Where x.ShowItem And Not x.Archive).FirstOrDefault)
        Else
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.ElementAtOrDefault(Index))
        End If

    End Function
#End Region
End Class
