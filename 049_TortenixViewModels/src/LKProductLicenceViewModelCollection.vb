' Holds product licence lookup items loaded through the product licence proxy, following the same
' load, notify and select path as the persona collection. LoadLookupItemsAsync rebuilds vmLK,
' raises a change for the computed vmFilteredLK and selects a default item via SetSelected. Unlike
' the persona lookup, vmFilteredLK applies no text match, archive exclusion or count limit.
Imports System.Collections.ObjectModel
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Public Class LKProductLicenceViewModelCollection
    Inherits LKBaseViewModelCollection


    ''' <summary>
    ''' Returns vmLK itself when no custom list is supplied, so callers see the live collection.
    ''' Exceptions thrown by GetFilteredLKList yield Nothing.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK() As IEnumerable(Of LKProductLicenceViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            Try 'Filter or not 
                Dim ls As IEnumerable(Of LKProductLicenceViewModel) = GetFilteredLKList() ' Provides mechanism to filter the lk list
                If ls IsNot Nothing Then
                    Return ls
                Else
                    Return vmLK
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
    Private m_vmLK As ObservableCollection(Of LKProductLicenceViewModel)
    Public Property vmLK As ObservableCollection(Of LKProductLicenceViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKProductLicenceViewModel))
            ' The CollectionChanged handler moves with the assigned collection, so a replaced list
            ' stops calling ListChanged.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub
#Region "Filtering the List"

    ''' <summary>
    ''' Archived items are skipped only for the default pick with -1. An explicit index can select
    ''' an archived item, and an out-of-range index gives Nothing.
    ''' </summary>
    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault()
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

#End Region 'Filtering the List
#Region "Comms"
    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        Dim LKM As LKProductLicenceViewModel = vmLK.Where(Function(LK As LKProductLicenceViewModel) LK.ID = ID).FirstOrDefault
        If LKM IsNot Nothing Then LKM.LookupChanged("")
    End Sub

    ''' <summary>
    ''' A failed call still leaves an empty vmLK, and the reply is returned for the caller to
    ''' inspect.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim dp As New DataProxy.ProductLicenceProxy
        Dim em As ServerLKModelListReplyContext(Of LKProductLicenceModel) = Await dp.ProductLicenceLookupAsync(Predicate, UseMaster)
        If Not em.Success Then
            vmLK = New ObservableCollection(Of LKProductLicenceViewModel)
        Else
            vmLK = New ObservableCollection(Of LKProductLicenceViewModel)
            For Each m In em.ModelList
                vmLK.Add(New LKProductLicenceViewModel With {.LKProductLicenceModel = m, .ParentCollection = Me})
            Next
        End If
        RaisePropertyChanged("vmFilteredLK")
        If vmLK.Count > 0 Then
            SetSelected(-1)
        End If

        Return em
    End Function
#End Region 'Comms
End Class
