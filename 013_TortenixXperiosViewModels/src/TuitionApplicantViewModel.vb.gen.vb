' Resolves the AcademicYear and Activity IDs to lookup view models and exposes fields of the
' resolved lookups. If the parent collection belongs to a view model of the matching record type,
' each getter returns that view model's own lookup. Otherwise it scans the collection's lookup
' list, or the item's own list when there is no collection, and caches the match in a backing
' field. Setters write the chosen ID back and flag a modification on the collection if the item is
' attached, or on the item itself if not.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel


#Region "Lookups"

    Public Property AcademicYear_AcademicYearLK As LKAcademicYearViewModel
        Get
            ' With no academic year ID there is nothing to resolve, so neither the parent nor the
            ' cache is consulted.
            If AcademicYear Is Nothing Then Return Nothing
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing Then
                ' The parent's lookup is returned directly, without comparing IDs or touching the
                ' cache.
                If ParentCollection.ParentUpdateableViewModel.GetType() = GetType(AcademicYearViewModel) Then
                    Return CType(ParentCollection.ParentUpdateableViewModel, AcademicYearViewModel).LKAcademicYearViewModel
                End If
            End If

            ' The list searched below is the collection's when one exists, else the item's own
            ' AcademicYearLK, and a missing list yields Nothing.
            If ParentCollection IsNot Nothing Then
                If ParentCollection.AcademicYearLK Is Nothing Then Return Nothing
            Else
                If AcademicYearLK Is Nothing Then Return Nothing
            End If

            ' The cache is reused while its ID still equals AcademicYear. For example, if the
            ' cache holds ID 3 and AcademicYear becomes 4, the list is scanned and the first entry
            ' with ID 4 replaces it.
            If (m_AcademicYear_AcademicYearLK Is Nothing) _
                OrElse (m_AcademicYear_AcademicYearLK.ID <> AcademicYear) Then

                If ParentCollection IsNot Nothing Then
                    For Each lkViewModel As LKAcademicYearViewModel In ParentCollection.AcademicYearLK
                        If lkViewModel.ID = AcademicYear Then
                            m_AcademicYear_AcademicYearLK = lkViewModel
                            Exit For
                        End If
                    Next
                Else
                    For Each lkViewModel As LKAcademicYearViewModel In AcademicYearLK
                        If lkViewModel.ID = AcademicYear Then
                            m_AcademicYear_AcademicYearLK = lkViewModel
                            Exit For
                        End If
                    Next
                End If
            End If

            Return m_AcademicYear_AcademicYearLK
        End Get

        Set(value As LKAcademicYearViewModel)
            ' The cache takes even Nothing, but a Nothing value leaves AcademicYear and the
            ' modified flags untouched.
            m_AcademicYear_AcademicYearLK = value
            If m_AcademicYear_AcademicYearLK IsNot Nothing Then
                ' If AcademicYear is unset, the <> comparison yields Nothing rather than True, so
                ' the explicit Is Nothing test is what catches it. Re-selecting the same year
                ' changes nothing.
                If AcademicYear <> m_AcademicYear_AcademicYearLK.ID _
                OrElse
                AcademicYear Is Nothing Then

                    AcademicYear = m_AcademicYear_AcademicYearLK.ID

                    ' Attached items report changes through the parent collection, and detached
                    ' ones flag themselves.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property AcademicYear_DisplayName As String
        Get
            ' In the designer a placeholder is returned instead of resolving lookups.
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            End If

            ' Gives Nothing when no lookup resolves.
            Return AcademicYear_AcademicYearLK?.DisplayName
        End Get
    End Property




















    <VSEditor("tblAcademicYear", "Archive")>
    Public ReadOnly Property AcademicYear_Archive As Boolean
        Get
            ' In the designer, False is returned without resolving the lookup.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Return AcademicYear_AcademicYearLK?.Archive
        End Get
    End Property



    Public Property Activity_ActivityLK As LKActivityViewModel
        Get
            ' The resolution order matches AcademicYear_AcademicYearLK, but there is no early
            ' return when Activity is unset.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing Then
                If ParentCollection.ParentUpdateableViewModel.GetType() = GetType(ActivityViewModel) Then
                    Return CType(ParentCollection.ParentUpdateableViewModel, ActivityViewModel).LKActivityViewModel
                End If
            End If

            If ParentCollection IsNot Nothing Then
                If ParentCollection.ActivityLK Is Nothing Then Return Nothing
            Else
                If ActivityLK Is Nothing Then Return Nothing
            End If

            ' The cached entry is reused only while its ID matches Activity. Otherwise the first
            ' list entry with that ID replaces it.
            If (m_Activity_ActivityLK Is Nothing) _
                OrElse (m_Activity_ActivityLK.ID <> Activity) Then

                If ParentCollection IsNot Nothing Then
                    For Each lkViewModel As LKActivityViewModel In ParentCollection.ActivityLK
                        If lkViewModel.ID = Activity Then
                            m_Activity_ActivityLK = lkViewModel
                            Exit For
                        End If
                    Next
                Else
                    For Each lkViewModel As LKActivityViewModel In ActivityLK
                        If lkViewModel.ID = Activity Then
                            m_Activity_ActivityLK = lkViewModel
                            Exit For
                        End If
                    Next
                End If
            End If

            Return m_Activity_ActivityLK
        End Get

        Set(value As LKActivityViewModel)
            m_Activity_ActivityLK = value
            ' Only a non-Nothing lookup whose ID differs from the current Activity is written back
            ' and marks the record modified.
            If m_Activity_ActivityLK IsNot Nothing _
            AndAlso Activity <> m_Activity_ActivityLK.ID Then

                Activity = m_Activity_ActivityLK.ID

                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Activity_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            End If

            ' Gives Nothing when no activity lookup resolves.
            Return Activity_ActivityLK?.DisplayName
        End Get
    End Property












#End Region


End Class
