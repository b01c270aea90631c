' Resolves the lookup view model whose ID matches this applicant's ProspectusItem value, caches it
' in a field, and exposes its display name along with user-defined formatted text for two
' ProspectusItem flags. When the parent collection belongs to a ProspectusItemViewModel, the
' getter returns that parent's own lookup. Otherwise it scans the collection's lookup list, or
' this instance's own list when it has no parent collection. The setter writes the chosen ID back
' and flags a change.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel


    ''' <summary>
    ''' Cached match for ProspectusItem; it is only trusted while its ID still equals
    ''' ProspectusItem.
    ''' </summary>
    Private m_ProspectusItem_ProspectusItemLK As LKProspectusItemViewModel

    Public Property ProspectusItem_ProspectusItemLK As LKProspectusItemViewModel
        Get
            If ProspectusItem Is Nothing Then Return Nothing
            ' The check compares exact types with "Is", so a subclass of ProspectusItemViewModel
            ' takes the scanning path instead.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(ProspectusItemViewModel) Then
                Return CType(ParentCollection.ParentUpdateableViewModel, ProspectusItemViewModel).LKProspectusItemViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.ProspectusItemLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso ProspectusItemLK Is Nothing Then
                Return Nothing
            End If
            ' Rescans only on a stale cache: if the cache holds ID 5 and ProspectusItem is now 7,
            ' the list is searched again.
            If m_ProspectusItem_ProspectusItemLK Is Nothing OrElse m_ProspectusItem_ProspectusItemLK.ID <> ProspectusItem Then
                ' Cleared first so that when no item matches, the getter returns Nothing rather
                ' than the old entry.
                m_ProspectusItem_ProspectusItemLK = Nothing
                If ParentCollection IsNot Nothing Then

                    For Each item In ParentCollection.ProspectusItemLK
                        If item.ID = ProspectusItem Then
                            m_ProspectusItem_ProspectusItemLK = item
                            Exit For
                        End If
                    Next
                Else
                    For Each item In ProspectusItemLK
                        If item.ID = ProspectusItem Then
                            m_ProspectusItem_ProspectusItemLK = item
                            Exit For
                        End If
                    Next
                End If
            End If
            Return m_ProspectusItem_ProspectusItemLK
        End Get
        Set(value As LKProspectusItemViewModel)
            ' Assigning Nothing only clears the cache and leaves ProspectusItem unchanged.
            m_ProspectusItem_ProspectusItemLK = value
            If m_ProspectusItem_ProspectusItemLK IsNot Nothing Then
                ' Re-assigning a lookup with the same ID changes nothing and marks nothing as
                ' modified.
                If ProspectusItem Is Nothing OrElse ProspectusItem <> m_ProspectusItem_ProspectusItemLK.ID Then
                    ProspectusItem = m_ProspectusItem_ProspectusItemLK.ID
                    ' An attached row reports its change through its parent collection; a detached
                    ' row flags itself.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property ProspectusItem_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Dim oVM = ProspectusItem_ProspectusItemLK
            If oVM Is Nothing Then Return Nothing
            Return oVM.DisplayName
        End Get
    End Property





    ''' <summary>
    ''' Retrieve the formatted value of the property defined by the user in Xperios. Returns an empty string if no formatting is defined
    ''' </summary>
    Public ReadOnly Property ProspectusItem_HireAvailable_Formatted As String
        Get
            Dim strFormatted = ""
            ' With no user formatting defined, the result stays an empty string.
            If UserGetFormattedValue("ProspectusItem_HireAvailable", strFormatted) = False Then
                Dim b As Boolean = ProspectusItem_HireAvailable
                strFormatted = ""
            End If
            Return strFormatted
        End Get
    End Property






    ''' <summary>
    ''' Retrieve the formatted value of the property defined by the user in Xperios. Returns an empty string if no formatting is defined
    ''' </summary>
    Public ReadOnly Property ProspectusItem_RequestCurrentLevel_Formatted As String
        Get
            Dim strFormatted = ""
            If UserGetFormattedValue("ProspectusItem_RequestCurrentLevel", strFormatted) = False Then
                Dim b As Boolean = ProspectusItem_RequestCurrentLevel
                strFormatted = ""
            End If
            Return strFormatted
        End Get
    End Property


















End Class
