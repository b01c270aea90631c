' Holds lookup view models for activity rate charges, fills them from a proxy lookup, and exposes
' a filtered view for display and selection. LoadLookupItemsAsync replaces VMLK with a fresh
' collection, which moves the CollectionChanged subscription through the VMLK setter. It then
' optionally selects an item through SetSelectedAsync and raises change notification for
' VMFilteredLK, so bindings re-read the filter.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core

Public Class LKActivityRateChargeViewModelCollection
    Inherits LKBaseViewModelCollection


#Region " Constructors & Destructors "

    Public Sub New()
    End Sub

#End Region
#Region " Properties "
    Private m_vmLK As ObservableCollection(Of LKActivityRateChargeViewModel)

    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKActivityRateChargeViewModel)

        Get
            ' A 36-character filter with a dash at position 8 has the shape of a GUID string,
            ' so it is matched, ignoring case, against each record ID instead of being run as a text
            ' filter.
            If VMLK IsNot Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return From x In VMLK Where String.Equals(x.LKActivityRateChargeModel.ID.ToString, LKFilter, StringComparison.OrdinalIgnoreCase)
            End If

            Try

                If VMLK Is Nothing Then
                    Return Nothing
                End If

                ' When the filter helper yields Nothing, the unfiltered VMLK is returned instead.
                Dim list As IEnumerable(Of LKActivityRateChargeViewModel) = GetFilteredLKList()

                If Not list Is Nothing Then
                    Return list
                End If

                Return VMLK
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKActivityRateChargeViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKActivityRateChargeViewModel))
            ' The handler is detached from the outgoing collection before replacement, so it stops
            ' raising into this object.
            If Not m_vmLK Is Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            m_vmLK = value

            If Not m_vmLK Is Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            Me.RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As System.Object, e As System.EventArgs)

    End Sub
#End Region
#Region " Methods and enhancements "
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Looks up the first item whose ID matches and asks it to refresh its lookup with an empty
        ' argument.
        Dim vmItem As LKActivityRateChargeViewModel = (From x In VMLK Where x.ID = ID).FirstOrDefault()
        vmItem.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        Dim reply = Await New DataProxy.ActivityRateChargeProxy().ActivityRateChargeLookupAsync(Predicate)

        ' On a failed reply the previous items are still replaced, by an empty collection.
        If Not reply.Success Then
            VMLK = New ObservableCollection(Of LKActivityRateChargeViewModel)
        Else
            VMLK = New ObservableCollection(Of LKActivityRateChargeViewModel)

            For Each item In reply.ModelList

                ' Each model is wrapped with ParentCollection pointing back here.
                VMLK.Add(New LKActivityRateChargeViewModel() With {
                         .LKActivityRateChargeModel = item,
                         .ParentCollection = Me
                         })
            Next
        End If

        If Me.AutoSelect AndAlso VMLK.Count > 0 Then
            ' Passing -1 selects the first filtered item that is shown and not archived.
            Await Me.SetSelectedAsync(-1)
        End If
        Me.RaisePropertyChanged("VMFilteredLK")
        Return reply


    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' FirstOrDefault passes Nothing when no filtered item qualifies.
            Await SetCurrentLKViewModelAsync((From x In Me.VMFilteredLK Where x.ShowItem And Not x.Archive).FirstOrDefault)
        Else
            ' The index counts positions in the filtered sequence, not in VMLK.
            Await SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
        End If

    End Function

#End Region


End Class
