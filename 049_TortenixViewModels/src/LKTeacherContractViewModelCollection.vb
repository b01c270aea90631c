' Holds the teacher-contract lookup list and supplies the filtered, size-limited view that a
' lookup control shows. LoadLookupItemsAsync replaces vmLK with freshly wrapped items, announces
' vmFilteredLK as changed and selects a default entry. vmFilteredLK is recomputed from vmLK on
' every read, using the base class filter list when there is one and a description prefix match
' otherwise. SetSelected and RefreshModifiedItem work on the current item sets and expect a load
' to have run first.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

Public Class LKTeacherContractViewModelCollection
    Inherits LKBaseViewModelCollection

#Region "Data Variables"
    ''' <summary>
    ''' Backing field for vmLK; the shown code assigns it only through the property, so the
    ''' CollectionChanged handler follows the current collection.
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKTeacherContractViewModel)
#End Region

#Region "Constructor"
#End Region

#Region "Data Properties"
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKTeacherContractViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            Try
                ' When GetFilteredLKList returns a list, only the archive rule and the
                ' LookupTakeNo limit are applied to it. Otherwise vmLK is filtered by a
                ' case-insensitive prefix match of TeacherContractDsc against LKFilter.
                Dim localFilteredList As IEnumerable(Of LKTeacherContractViewModel) = GetFilteredLKList()
                If localFilteredList IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive = True Then
                        Return localFilteredList.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return localFilteredList.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    If EnsembleViewModel.IncludeArchive = True Then
                        ' For example, with LKFilter "Ma", IncludeArchive False and LookupTakeNo
                        ' 10, the result is at most the first 10 unarchived contracts whose
                        ' lower-cased description starts with "ma".
                        Return vmLK.Where(Function(x) x.TeacherContractDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) (x.TeacherContractDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False)).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try

        End Get
    End Property
    Public Property vmLK As ObservableCollection(Of LKTeacherContractViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKTeacherContractViewModel))
            ' The handler is detached from the outgoing collection before being attached to the
            ' new one, so a replaced collection stops calling ListChanged.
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
        ' Index -1 asks for a default: the first item in the filtered view that is shown and not
        ' archived, or Nothing if none qualifies. Any other index is a position in vmFilteredLK,
        ' not in vmLK.
        If Index = -1 Then
            Me.CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
            Return
        End If
        CurrentLKModel = vmFilteredLK(Index)
    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
        ' Searches all of vmLK, not the filtered view. The ID must be present, because
        ' LookupChanged is called directly on the FirstOrDefault result.
        vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault.LookupChanged()
    End Sub
#End Region

#Region "Data Access"
    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim oContractProxy As New TeacherContractProxy
        Dim oServerReply = Await oContractProxy.TeacherContractLookupAsync(Predicate, UseMaster)
        ' Both branches assign a new collection, so after a load vmLK is never Nothing, and a
        ' failed call leaves an empty list rather than the previous items.
        If oServerReply.Success = False Then
            vmLK = New ObservableCollection(Of LKTeacherContractViewModel)
        Else
            vmLK = New ObservableCollection(Of LKTeacherContractViewModel)
            For Each item In oServerReply.ModelList
                ' Each model is wrapped with ParentCollection set to this collection. Each Add
                ' also raises CollectionChanged on the handler that the setter attached.
                vmLK.Add(New LKTeacherContractViewModel With {.LKTeacherContractModel = item _
                                                         , .ParentCollection = Me})
            Next
        End If
        ' vmFilteredLK has no setter, so its change is raised by hand. A default is selected only
        ' when items exist, so an empty or failed load leaves CurrentLKModel as it was.
        RaisePropertyChanged("vmFilteredLK")
        If vmLK.Count > 0 Then SetSelected(-1)
        ' The proxy's reply is returned unchanged, so callers can test Success.
        Return oServerReply
    End Function
#End Region

End Class
