' Holds the non-working-time lookup view models and exposes a filtered view of them for binding.
' LoadLookupItemsAsync fetches models through NonWorkingTimeProxy, wraps each in a view model
' pointing back to this collection, then optionally auto-selects and notifies listeners that the
' filtered view changed. SetSelectedAsync reads VMFilteredLK, so it sees the current filter rather
' than the full list.
Imports System.Collections.Concurrent
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Public Class LKNonWorkingTimeViewModelCollection
    Inherits LKBaseViewModelCollection


#Region "Fields"

    Private m_vmLK As ObservableCollection(Of LKNonWorkingTimeViewModel)
#End Region
#Region "Properties"

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKNonWorkingTimeViewModel)
        Get
            ' A filter shaped like a GUID string (36 characters, dash at index 8) is treated as an
            ' exact ID match, and it bypasses GetFilteredLKList.
            If VMLK IsNot Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) x.LKNonWorkingTimeModel.ID.ToString = LKFilter AndAlso x.ShowItem)

            End If
#Disable Warning BC42016 ' Conversion from "IOrderedEnumerable(Of LKNonWorkingTimeViewModel)?" to "IEnumerable(Of LKNonWorkingTimeViewModel)?".
            ' Any exception from the filtering is swallowed, and the property then yields Nothing.
            Try
                If VMLK Is Nothing Then Return Nothing
                Dim filtered As IEnumerable(Of LKNonWorkingTimeViewModel) = GetFilteredLKList()
                If filtered IsNot Nothing Then
                    Return filtered

                Else
                    ' When GetFilteredLKList returns Nothing, the unfiltered collection is shown.
                    Return VMLK
                End If
            Catch ex As Exception
            End Try
#Enable Warning BC42016 ' Conversion from "IOrderedEnumerable(Of LKNonWorkingTimeViewModel)?" to "IEnumerable(Of LKNonWorkingTimeViewModel)?".
            Return Nothing
        End Get


    End Property

    Public Property VMLK As ObservableCollection(Of LKNonWorkingTimeViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKNonWorkingTimeViewModel))
            ' The handler is detached from the old collection before it is replaced.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property

#End Region

#Region "Methods"
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim lookUpProxy As New NonWorkingTimeProxy()
        Dim vmLKResponse As ServerLKModelListReplyContext(Of LKNonWorkingTimeModel) = Await lookUpProxy.NonWorkingTimeLookupAsync(Predicate)
        ' A failed reply still leaves VMLK as an empty collection instead of Nothing, and the
        ' reply is returned for the caller to inspect.
        If vmLKResponse.Success = False Then
            Me.VMLK = New ObservableCollection(Of LKNonWorkingTimeViewModel)
        Else
            Me.VMLK = New ObservableCollection(Of LKNonWorkingTimeViewModel)
            For Each model In vmLKResponse.ModelList
                Me.VMLK.Add(New LKNonWorkingTimeViewModel() With {.LKNonWorkingTimeModel = model, .ParentCollection = Me})
            Next

        End If
        If Me.AutoSelect AndAlso Me.VMLK.Count > 0 Then
            ' -1 selects the first visible item of the filtered view.
            Await Me.SetSelectedAsync(-1)
        End If
        ' Notifies bindings because VMFilteredLK is computed and raises no change of its own.
        RaisePropertyChanged("VMFilteredLK")
        Return vmLKResponse

    End Function
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            Await Me.SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem).FirstOrDefault)
            Return
        End If
        ' An out-of-range index yields Nothing. For example, index 5 with three filtered items
        ' passes Nothing to SetCurrentLKViewModelAsync.
        Await Me.SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))

    End Function

    Public Overrides Sub RefreshModifiedItem(ID As Guid)


        ' Searches all of VMLK, not the filtered view. ID is expected to be present there.
        VMLK.Where(Function(x) x.LKNonWorkingTimeModel.ID = ID).FirstOrDefault.LookupChanged("")

    End Sub

#End Region

End Class
