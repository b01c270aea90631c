' Resolves the foreign-key values of an adjustment row (discount code, ledger code, pupil) to
' their lookup view models and exposes lookup fields such as display name and archive flag. The
' ledger lookup is found in the lookup list of the parent collection when one exists, or in the
' row's own list otherwise, and the result is cached. The pupil lookup is loaded in the
' background. Assigning a lookup writes its ID back to the key and marks either the parent
' collection or the row as modified.
Imports Microsoft.CodeAnalysis.VisualBasic.Syntax
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreConfig
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels
Imports Zendevio.ViewModels

Partial Public Class DLAdjustmentViewModel


























    <VSEditor("tblDiscountCode", "Archive")>
    Public ReadOnly Property DiscountCodeID_Archive As Boolean
        Get
            ' In design mode a fixed False is returned, so no lookup is read.
            If Bootstrapper.IsDesignMode = True Then Return False
            Return DiscountCodeID_DiscountCodeLK?.Archive
        End Get
    End Property



    Public Property LedgerCode_LedgerCodeLK As LKLedgerCodeViewModel
        Get
            ' The type check is exact, so only a parent of type LedgerCodeViewModel itself
            ' supplies its own lookup directly, with no search.
            If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(LedgerCodeViewModel) Then
                Return CType(Me.ParentCollection.ParentUpdateableViewModel, LedgerCodeViewModel).LKLedgerCodeViewModel
            End If
            ' If the list that would be searched is missing, the result is Nothing, whether the
            ' row is in a parent collection or not.
            If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.LedgerCodeLK Is Nothing Then Return Nothing
            If Me.ParentCollection Is Nothing AndAlso Me.LedgerCodeLK Is Nothing Then Return Nothing
            ' The cached item is reused only while its ID still equals LedgerCode. Otherwise the
            ' first item with a matching ID is searched for, and it stays Nothing if none matches.
            If m_LedgerCode_LedgerCodeLK Is Nothing OrElse m_LedgerCode_LedgerCodeLK.ID <> Me.LedgerCode Then
                m_LedgerCode_LedgerCodeLK = Nothing

                If Me.ParentCollection IsNot Nothing Then
                    For Each Item In Me.ParentCollection.LedgerCodeLK
                        If Item.ID = Me.LedgerCode Then
                            m_LedgerCode_LedgerCodeLK = Item
                            Exit For
                        End If
                    Next
                Else
                    For Each Item In Me.LedgerCodeLK
                        If Item.ID = Me.LedgerCode Then
                            m_LedgerCode_LedgerCodeLK = Item
                            Exit For
                        End If
                    Next
                End If
            End If
            Return m_LedgerCode_LedgerCodeLK
        End Get
        Set(value As LKLedgerCodeViewModel)
            ' Nothing is stored as given. Only a non-Nothing value with a different ID rewrites
            ' LedgerCode and sets a modified flag, on the collection for attached rows and on the
            ' row itself otherwise.
            m_LedgerCode_LedgerCodeLK = value
            If m_LedgerCode_LedgerCodeLK IsNot Nothing AndAlso Me.LedgerCode <> m_LedgerCode_LedgerCodeLK.ID Then
                Me.LedgerCode = m_LedgerCode_LedgerCodeLK.ID
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property LedgerCode_DisplayName As String
        Get
            ' In design mode a placeholder is returned.
            If Bootstrapper.IsDesignMode = True Then Return "(DisplayName)"
            Return LedgerCode_LedgerCodeLK?.DisplayName
        End Get
    End Property













    <VSEditor("tblLedgerCode", "Archive")>
    Public ReadOnly Property LedgerCode_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return LedgerCode_LedgerCodeLK?.Archive
        End Get
    End Property




    Public Property PupilID_PupilLK As LKPupilViewModel
        Get
            ' A Nothing PupilID clears the cache.
            If Me.PupilID Is Nothing Then
                m_PupilID_PupilLK = Nothing
            ElseIf m_PupilID_PupilLK Is Nothing OrElse m_PupilID_PupilLK.ID <> Me.PupilID Then
                ' The load is not awaited, so this call returns the current, possibly stale or
                ' Nothing, value. Each read made while the cache is stale starts another task.
                Task.Run(AddressOf EnsurePupilID_PupilLKLoadedAsync)
            End If
            Return m_PupilID_PupilLK
        End Get
        Set(value As LKPupilViewModel)
            m_PupilID_PupilLK = value
            ' A Nothing PupilID counts as different, so assigning any lookup sets it.
            If m_PupilID_PupilLK IsNot Nothing AndAlso (PupilID Is Nothing OrElse PupilID <> m_PupilID_PupilLK.ID) Then
                PupilID = m_PupilID_PupilLK.ID
                If Attached = True Then ParentCollection.Modified = True Else Modified = True
            End If
        End Set
    End Property

End Class
