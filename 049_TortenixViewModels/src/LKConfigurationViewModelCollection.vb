' Loads configuration lookup view models through a ConfigurationProxy and exposes a filtered,
' length-limited view of them for display. LoadLookupItemsAsync replaces VMLK with one wrapper per
' returned model, raises a change notice for VMFilteredLK and then selects a default item.
' VMFilteredLK prefers GetFilteredLKList and otherwise matches BusinessName by prefix against
' LKFilter, dropping archived items unless EnsembleViewModel.IncludeArchive is set. SetSelected
' and RefreshModifiedItem read VMLK or the filtered view, so they rely on a prior load.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy

Public Class LKConfigurationViewModelCollection : Inherits LKBaseViewModelCollection
    Public Sub New()
        MyBase.New()
    End Sub
    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKConfigurationViewModel)
        Get
            ' Before any load this returns Nothing, so callers must handle Nothing.
            If VMLK Is Nothing Then Return Nothing

            Try
                ' When GetFilteredLKList yields a list, it replaces the LKFilter prefix match, and
                ' its result is returned without ToList.
                Dim LKRef As IEnumerable(Of LKConfigurationViewModel) = GetFilteredLKList()
                If LKRef IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return LKRef.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return LKRef.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    If EnsembleViewModel.IncludeArchive Then
                        ' Both sides are lowered, so the prefix match ignores case; for example,
                        ' filter "ab" matches "Abbey" but not "Cab".
                        Return VMLK.Where(Function(x) x.BusinessName.ToLower().StartsWith(LKFilter.ToLower())).Take(EnsembleViewModel.LookupTakeNo).ToList()
                    Else
                        Return VMLK.Where(Function(x) x.BusinessName.ToLower().StartsWith(LKFilter.ToLower()) AndAlso (Not x.Archive)).Take(EnsembleViewModel.LookupTakeNo).ToList()
                    End If
                End If
            Catch ex As Exception
                ' Any exception in building the view, such as a Nothing BusinessName or LKFilter
                ' in the prefix match, yields Nothing.
                Return Nothing
            End Try

        End Get
    End Property
#Region "Presentation Member Variables"
    Private m_vmLK As System.Collections.ObjectModel.ObservableCollection(Of LKConfigurationViewModel)
    Public Property VMLK() As System.Collections.ObjectModel.ObservableCollection(Of LKConfigurationViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As System.Collections.ObjectModel.ObservableCollection(Of LKConfigurationViewModel))
            ' The handler moves from the old collection to the new one, so a replaced collection
            ' no longer notifies this object.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub
#End Region
    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            ' An index of -1 picks the first filtered item that is shown and not archived, or
            ' Nothing if there is none.
            CurrentLKModel = VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault()
        Else
            ' Any other index is a position in the filtered view, not in VMLK.
            CurrentLKModel = VMFilteredLK(Index)
        End If
    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        If VMLK Is Nothing Then Return
        ' Only the first item with a matching ID is refreshed.
        Dim RecordList = VMLK.Where(Function(LK) LK.ID = ID).FirstOrDefault()
        If RecordList IsNot Nothing Then RecordList.LookupChanged("")
    End Sub
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As System.Threading.Tasks.Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim LKProxy As New ConfigurationProxy

        Dim LKReplyContext = Await LKProxy.ConfigurationLookupAsync(Predicate, UseMaster)

        ' On failure the list becomes empty, so nothing is shown and no item is selected.
        If Not LKReplyContext.Success Then
            VMLK = New System.Collections.ObjectModel.ObservableCollection(Of LKConfigurationViewModel)
        Else
            VMLK = New System.Collections.ObjectModel.ObservableCollection(Of LKConfigurationViewModel)
            For Each Item In LKReplyContext.ModelList
                Dim NewLK As New LKConfigurationViewModel()
                NewLK.LKConfigurationModel = Item
                NewLK.ParentCollection = Me
                VMLK.Add(NewLK)
            Next
        End If

        ' VMFilteredLK is computed, so it needs an explicit notice after VMLK is replaced.
        RaisePropertyChanged("VMFilteredLK")
        If VMLK.Count > 0 Then
            SetSelected(-1)
        End If

        ' The reply is returned unchanged so the caller can check Success.
        Return LKReplyContext
    End Function

End Class
