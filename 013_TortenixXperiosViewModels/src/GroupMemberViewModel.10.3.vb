' Resolves a group member's academic-year and activity-rate keys to lookup view models, and
' exposes display and archive values read from them. Each lookup getter first returns the parent
' view model's lookup when the containing collection belongs to a parent of exactly the matching
' type. Otherwise it reuses a cached item whose ID still equals the key, or scans the lookup list:
' the parent collection's list, or the member's own list when there is no collection. Each setter
' writes the chosen item's ID back to the key. It then flags a change on the collection when
' attached, or on the member otherwise.
Option Explicit On
Option Infer On
Option Strict Off
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel














    Public Property AcademicYear_AcademicYearLK() As LKAcademicYearViewModel
        Get
            Dim ID As Guid
            If AcademicYear Is Nothing Then Return Nothing
            ' GetType Is compares exact types, so a subclass of the parent type falls through to
            ' the list scan; the parent's lookup is returned without comparing its ID to the key.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(AcademicYearViewModel) Then
                Return CType(ParentCollection.ParentUpdateableViewModel, AcademicYearViewModel).LKAcademicYearViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.AcademicYearLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso AcademicYearLK Is Nothing Then
                Return Nothing
            End If
            If m_AcademicYear_AcademicYearLK IsNot Nothing Then
                ID = m_AcademicYear_AcademicYearLK.ID
                ' The key is known non-null here, so the comparison yields a real Boolean; the
                ' cache survives only when its ID matches. For example, if the key changed from
                ' year A to year B, the cached A item is dropped and the list is scanned for B.
                If Not (ID <> AcademicYear).GetValueOrDefault() Then
                    Return m_AcademicYear_AcademicYearLK
                End If
                m_AcademicYear_AcademicYearLK = Nothing
            End If
            If ParentCollection IsNot Nothing Then
                For Each itm As LKAcademicYearViewModel In ParentCollection.AcademicYearLK
                    ID = itm.ID
                    ' The first matching item wins and is cached, so a duplicate ID later in the
                    ' list is never returned.
                    If ID = AcademicYear Then
                        m_AcademicYear_AcademicYearLK = itm
                        GoTo JustReturnLookupItem
                    End If
                Next
            Else
                For Each itm As LKAcademicYearViewModel In AcademicYearLK
                    ID = itm.ID
                    If ID = AcademicYear Then
                        m_AcademicYear_AcademicYearLK = itm
                        GoTo JustReturnLookupItem
                    End If
                Next
            End If
' If no item matched, the cache was cleared above and the getter returns Nothing.
JustReturnLookupItem:
            Return m_AcademicYear_AcademicYearLK
        End Get
        Set(value As LKAcademicYearViewModel)
            ' The cache is replaced before the comparison. Assigning Nothing therefore clears the
            ' cache but leaves the key and the modified flags unchanged.
            m_AcademicYear_AcademicYearLK = value
            If m_AcademicYear_AcademicYearLK IsNot Nothing Then
                ' The flag stays Nothing unless set, and If treats Nothing as False. Selecting the
                ' item that already matches the key thus changes nothing and marks nothing
                ' modified.
                Dim IsDifferent? As Boolean
                If (AcademicYear IsNot Nothing AndAlso AcademicYear <> m_AcademicYear_AcademicYearLK.ID) Then _
                    IsDifferent = True
                If AcademicYear Is Nothing Then IsDifferent = True

                If IsDifferent Then
                    AcademicYear = m_AcademicYear_AcademicYearLK.ID
                    ' When attached, the change is reported on the parent collection instead of on
                    ' the member.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            Else
            End If
        End Set
    End Property

    Public ReadOnly Property AcademicYear_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' Returns Nothing when no lookup item resolves for the current key.
            Return AcademicYear_AcademicYearLK?.DisplayName
        End Get
    End Property

#Region "Linked Table Fields"

    'Unique LK Fields ViewExtensions for tblAcademicYear 




















    <VSEditor("tblAcademicYear", "Archive")>
    Public ReadOnly Property AcademicYear_Archive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' When no lookup resolves, the null-conditional yields Nothing, which Option Strict
            ' Off converts to False for this Boolean property.
            Return AcademicYear_AcademicYearLK?.Archive

        End Get
    End Property



    ''' <summary>
    ''' Same resolution order as the academic-year lookup, with a separate cache field and keyed on
    ''' ActivityRate.
    ''' </summary>
    Public Property ActivityRate_ActivityRateLK() As LKActivityRateViewModel
        Get
            Dim ID As Guid
            If ActivityRate Is Nothing Then Return Nothing
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(ActivityRateViewModel) Then
                Return CType(ParentCollection.ParentUpdateableViewModel, ActivityRateViewModel).LKActivityRateViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.ActivityRateLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso ActivityRateLK Is Nothing Then
                Return Nothing
            End If
            If m_ActivityRate_ActivityRateLK IsNot Nothing Then
                ID = m_ActivityRate_ActivityRateLK.ID
                ' The cache is reused only while its ID still equals the current ActivityRate key.
                If Not (ID <> ActivityRate).GetValueOrDefault() Then
                    Return m_ActivityRate_ActivityRateLK
                End If
                m_ActivityRate_ActivityRateLK = Nothing
            End If
            If ParentCollection IsNot Nothing Then
                For Each itm As LKActivityRateViewModel In ParentCollection.ActivityRateLK
                    ID = itm.ID
                    If ID = ActivityRate Then
                        m_ActivityRate_ActivityRateLK = itm
                        GoTo JustReturnLookupItem
                    End If
                Next
            Else
                For Each itm As LKActivityRateViewModel In ActivityRateLK
                    ID = itm.ID
                    If ID = ActivityRate Then
                        m_ActivityRate_ActivityRateLK = itm
                        GoTo JustReturnLookupItem
                    End If
                Next
            End If
JustReturnLookupItem:
            Return m_ActivityRate_ActivityRateLK
        End Get
        Set(value As LKActivityRateViewModel)
            ' Assigning Nothing only clears the cache; ActivityRate keeps its previous value.
            m_ActivityRate_ActivityRateLK = value
            If m_ActivityRate_ActivityRateLK IsNot Nothing Then
                Dim IsDifferent? As Boolean
                If (ActivityRate IsNot Nothing AndAlso ActivityRate <> m_ActivityRate_ActivityRateLK.ID) Then _
                    IsDifferent = True
                If ActivityRate Is Nothing Then IsDifferent = True

                If IsDifferent Then
                    ' Writing the key happens before the modified flag is raised, so anything
                    ' reacting to the flag sees the new ID.
                    ActivityRate = m_ActivityRate_ActivityRateLK.ID
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            Else
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityRate_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' Resolves through the lookup getter on every read, so the display name follows any
            ' change to ActivityRate.
            Return ActivityRate_ActivityRateLK?.DisplayName
        End Get
    End Property

    'Unique LK Fields ViewExtensions for tblActivityRate 








#End Region

End Class
