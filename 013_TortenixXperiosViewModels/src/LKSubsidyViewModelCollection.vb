' Holds subsidy lookup view models loaded from a server proxy and exposes a filtered, size-limited
' view of them for selection. Loading replaces the whole collection through the VMLK setter, which
' moves the change handler to the new list. It then optionally auto-selects an item and signals
' that the filtered view changed. Filtering depends on LKFilter, GetFilteredLKList and the archive
' and take-count settings on XperiosViewModel.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKSubsidyViewModelCollection
    Inherits LKBaseViewModelCollection


    Private m_vmLK As ObservableCollection(Of LKSubsidyViewModel)

#Region " Properites "

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKSubsidyViewModel)
        Get
            ' A 36-character filter with a dash at index 8 has the layout of a Guid string, such
            ' as "xxxxxxxx-xxxx-...". Such a filter gets only a prefix match, with no archive
            ' check and no take limit.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) x.SubsidyDsc.ToLower.StartsWith(LKFilter.ToLower))
            End If
            ' Any exception raised while filtering makes the property return Nothing instead of
            ' propagating.
            Try
                If VMLK Is Nothing Then Return Nothing
                Dim lList As IEnumerable(Of LKSubsidyViewModel) = GetFilteredLKList()
                ' When GetFilteredLKList gives Nothing, the code falls back to a case-insensitive
                ' prefix match of SubsidyDsc against LKFilter.
                If lList IsNot Nothing Then
                    If XperiosViewModel.IncludeArchive Then
                        Return lList.Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return lList.Where(Function(lvItem) lvItem.LKSubsidyModel.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                    End If
                Else
                    If XperiosViewModel.IncludeArchive Then
                        Return VMLK.Where(Function(x) x.SubsidyDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return VMLK.Where(Function(x) x.SubsidyDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.LKSubsidyModel.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKSubsidyViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKSubsidyViewModel))
            ' Detaching from the old collection first means the replaced list no longer calls
            ' ListChanged.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged(NameOf(VMLK))
        End Set
    End Property

#End Region

#Region " Methods "

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Finds the view model whose Subsidy equals ID and calls LookupChanged on it with an empty
        ' string.
        VMLK.Where(Function(x) x.LKSubsidyModel.Subsidy = ID).FirstOrDefault.LookupChanged("")
    End Sub

#End Region

#Region " Async methods "

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim lResult As ServerLKModelListReplyContext(Of LKSubsidyModel) = Await New SubsidyProxy().SubsidyLookupAsync(Predicate)
        ' A failed reply still leaves an empty collection rather than Nothing, so the Count check
        ' and filtering below see an empty list.
        If lResult.Success = False Then
            VMLK = New ObservableCollection(Of LKSubsidyViewModel)
        Else
            VMLK = New ObservableCollection(Of LKSubsidyViewModel)
            For Each lItem As LKSubsidyModel In lResult.ModelList
                VMLK.Add(New LKSubsidyViewModel With {.LKSubsidyModel = lItem, .ParentCollection = Me})
            Next
        End If
        ' Passing -1 makes SetSelectedAsync choose the first filtered item whose ShowItem is True.
        If AutoSelect AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)
        RaisePropertyChanged(NameOf(VMFilteredLK))
        Return lResult
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem = True).FirstOrDefault)
        Else
            ' The index counts positions in the filtered sequence, not in VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function

#End Region

End Class
