' Holds the leave-request lookup view models loaded from LeaveRequestProxy and a filtered view of
' them for selection. LoadLookupItemsAsync replaces VMLK, may auto-select through
' SetSelectedAsync, then signals VMFilteredLK so bound lists read it again. VMFilteredLK is
' recomputed on every read, and SetSelectedAsync indexes into it, not into VMLK.
Option Explicit On

Imports System.Collections.ObjectModel

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKLeaveRequestViewModelCollection
    Inherits LKBaseViewModelCollection

#Region "Managed Properties"
    Private m_vmLK As ObservableCollection(Of LKLeaveRequestViewModel)

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKLeaveRequestViewModel)
        Get
            ' A 36-character filter with a hyphen at index 8 has the shape of a GUID string and is
            ' compared exactly with each ID.ToString(), which gives lowercase hex, so upper-case
            ' filter text matches nothing.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return From pax In VMLK Where pax.ID.ToString = LKFilter
            Else
                Try
                    If VMLK Is Nothing Then
                        Return Nothing
                    End If

                    ' A Nothing result means no filtering applies and the full list is returned;
                    ' any exception while filtering yields Nothing.
                    Dim FilteredList = GetFilteredLKList()

                    If FilteredList IsNot Nothing Then
                        Return FilteredList
                    Else
                        Return VMLK
                    End If
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKLeaveRequestViewModel)
        Get
            Return Me.m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKLeaveRequestViewModel))
            ' The handler moves from the old collection to the new one so a replaced collection
            ' stops calling ListChanged.
            If Me.m_vmLK IsNot Nothing Then
                RemoveHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            Me.m_vmLK = value
            If Me.m_vmLK IsNot Nothing Then
                AddHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property
#End Region

#Region "Instance Procedures"
    Public Sub New()
    End Sub

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub


    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        If Me.VMLK Is Nothing Then Exit Sub
        Dim LeaveRequestItem = Me.VMLK.Where(Function(x) x.ID = ID).FirstOrDefault()
        If LeaveRequestItem IsNot Nothing Then LeaveRequestItem.LookupChanged("")
    End Sub


    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim Reply = Await New LeaveRequestProxy().LeaveRequestLookupAsync(Predicate)

        If Not Reply.Success Then
            ' VMLK is always replaced, left empty when the lookup fails, so no earlier items
            ' survive a reload.
            Me.VMLK = New ObservableCollection(Of LKLeaveRequestViewModel)
        Else
            Me.VMLK = New ObservableCollection(Of LKLeaveRequestViewModel)

            For Each LKLeaveRequestModel As LKLeaveRequestModel In Reply.ModelList
                Me.VMLK.Add(New LKLeaveRequestViewModel With {.LKLeaveRequestModel = LKLeaveRequestModel, .ParentCollection = Me})
            Next
        End If

        ' Index -1 asks SetSelectedAsync for the first visible, non-archived item.
        If Me.AutoSelect AndAlso Me.VMLK.Count > 0 Then
            Await Me.SetSelectedAsync(-1)
        End If

        Me.RaisePropertyChanged("VMFilteredLK")

        Return Reply
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' When no filtered item has ShowItem True and Archive False, FirstOrDefault passes
            ' Nothing.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault())
        Else
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
        End If
    End Function
#End Region
End Class
