' Builds the resource-group lookup list used to choose a ResourceGroup. The list is fetched once
' per instance from ResourceGroupProxy and each entry is wrapped in an LK view model.
' AvailableResourceGroupLK then narrows it to the entries offered for selection.
Imports System.ComponentModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class ResourceTypeViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Lookups"

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If Me.LookupsLoaded Then Return True
        ' The flag is set before the await, so a repeat call returns at once. It stays set even
        ' when the lookup fails, which leaves an empty list.
        Me.LookupsLoaded = True
        Dim ResourceGroupProxy As New DataProxy.ResourceGroupProxy()
        ' Because of ConfigureAwait(False), the rest of this method, including the change
        ' notifications, may run on a thread-pool thread.
        Dim lkRepCxt As ServerLKModelListReplyContext(Of LKResourceGroupModel) = Await ResourceGroupProxy.ResourceGroupLookupAsync("", False).ConfigureAwait(False)
        Dim lkList As New List(Of LKResourceGroupViewModel)
        If lkRepCxt.Success Then
            For Each lkModel As LKResourceGroupModel In lkRepCxt.ModelList
                Dim lkVm As New LKResourceGroupViewModel
                lkVm.LKResourceGroupModel = lkModel
                lkList.Add(lkVm)
            Next
            Me.ResourceGroupLK = lkList
        Else
            Me.ResourceGroupLK = New List(Of LKResourceGroupViewModel)
        End If
        RaisePropertyChanged("AvailableResourceGroupLK")
        RaisePropertyChanged("ResourceGroup_DisplayName")
        RaisePropertyChanged("ResourceGroup_DisplayName")
        Return True
    End Function

#Region " LK Collections"
    Dim m_ResourceGroupLK As List(Of LKResourceGroupViewModel)
    Public Property ResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get
            If ParentCollection IsNot Nothing Then Throw New Exception("You cannot refer to ResourceGroupLK When using this model with a parent collection")
            Return m_ResourceGroupLK
        End Get

        Set(value As List(Of LKResourceGroupViewModel))
            ' Replacing the list raises a change notification for ResourceGroup, so bindings on
            ' that property refresh against the new entries.
            If ChangePropertyValue(m_ResourceGroupLK, value) Then RaisePropertyChanged("ResourceGroup")
        End Set
    End Property


    Public ReadOnly Property AvailableResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get
            ' GetAvailableLK wins when it yields a list. Otherwise archived groups are dropped, so
            ' three groups with one archived give two. Nothing is returned while the lookup is
            ' unloaded.
            Dim view As IEnumerable(Of LKResourceGroupViewModel) = Me.GetAvailableLK(Of LKResourceGroupViewModel)
            If view IsNot Nothing Then Return view.ToList
            Return If(ResourceGroupLK IsNot Nothing, ResourceGroupLK.Where(Function(x) x.Archive = False).ToList, Nothing)
        End Get
    End Property

#End Region
#End Region

End Class
