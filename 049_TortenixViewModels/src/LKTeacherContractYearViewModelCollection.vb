' Holds the teacher-contract-year lookup list loaded through TeacherContractYearProxy and exposes
' it to a lookup control. vmFilteredLK returns the base class filter list when one exists and
' otherwise the whole of vmLK. It applies no text match, archive rule or LookupTakeNo limit, so
' archived years can appear in it. LoadLookupItemsAsync rebuilds vmLK, announces the view as
' changed and selects a default through SetSelected, which still skips archived and hidden
' entries.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

Public Class LKTeacherContractYearViewModelCollection
    Inherits LKBaseViewModelCollection

#Region "Data Variables"
    Private m_vmLK As ObservableCollection(Of LKTeacherContractYearViewModel)
#End Region

#Region "Constructor"
#End Region

#Region "Data Properties"
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKTeacherContractYearViewModel)
        Get
            ' Returns Nothing before any load, and also when reading the base filter list throws.
            If vmLK Is Nothing Then Return Nothing
            Try
                Dim localFilteredList As IEnumerable(Of LKTeacherContractYearViewModel) = GetFilteredLKList()
                If localFilteredList IsNot Nothing Then
                    Return localFilteredList
                Else
                    Return vmLK
                End If
            Catch ex As Exception
                Return Nothing
            End Try

        End Get
    End Property
    Public Property vmLK As ObservableCollection(Of LKTeacherContractYearViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKTeacherContractYearViewModel))
            ' The handler moves with the collection, so an outgoing list no longer calls
            ' ListChanged.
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
#End Region

#Region "Data Routines"
    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            ' With -1, the default is the first shown, unarchived year in vmFilteredLK, even
            ' though the view itself keeps archived ones.
            Me.CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
            Return
        End If
        CurrentLKModel = vmFilteredLK(Index)
    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
        ' The search covers all of vmLK, and the ID must be present there.
        vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault.LookupChanged()
    End Sub
#End Region

#Region "Data Access"
    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim oContractYearProxy As New TeacherContractYearProxy
        Dim oServerReply = Await oContractYearProxy.TeacherContractYearLookupAsync(Predicate, UseMaster)
        ' A failed lookup still replaces vmLK with an empty collection, discarding the earlier
        ' items.
        If oServerReply.Success = False Then
            vmLK = New ObservableCollection(Of LKTeacherContractYearViewModel)
        Else
            vmLK = New ObservableCollection(Of LKTeacherContractYearViewModel)
            For Each item In oServerReply.ModelList
                vmLK.Add(New LKTeacherContractYearViewModel With {.LKTeacherContractYearModel = item _
                                                         , .ParentCollection = Me})
            Next
        End If
        RaisePropertyChanged("vmFilteredLK")
        ' Only a non-empty list triggers a default selection.
        If vmLK.Count > 0 Then SetSelected(-1)
        Return oServerReply
    End Function
#End Region

End Class
