' Resolves the activity-rate lookup item for a DL adjustment row and exposes its display name and
' a visibility flag. The getter picks a lookup source by context: the owning
' ActivityRateViewModel's own lookup when the parent collection belongs to one, else the parent
' collection's ActivityRateLK list, else the row's own list. The matched item is cached in
' m_ActivityRate_ActivityRateLK and searched for again only when its ID no longer equals
' ActivityRate. The setter writes the chosen item's ID back and flags the row or its collection as
' modified.
Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports System.Linq
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLAdjustmentViewModel
    Public Property ActivityRate_ActivityRateLK As LKActivityRateViewModel
        Get
            If ActivityRate Is Nothing Then Return Nothing

            ' Compares the exact runtime type, so a subclass of ActivityRateViewModel takes the
            ' normal path; the null-conditional calls make a missing collection or parent yield
            ' False.
            Dim myLinkSourceModelPlural = ParentCollection?.ParentUpdateableViewModel?.GetType Is GetType(ActivityRateViewModel)
            If myLinkSourceModelPlural Then
                'We Are Aggregated from an LK handled in a plural context
                Return CType(ParentCollection.ParentUpdateableViewModel, ActivityRateViewModel).LKActivityRateViewModel
            Else
                'we are from a normal context
                If ParentCollection IsNot Nothing Then
                    If ParentCollection.ActivityRateLK Is Nothing Then Return Nothing
                Else
                    If ActivityRateLK Is Nothing Then Return Nothing
                End If
                ' For example, a cached ID of 5 while ActivityRate is now 7 forces a fresh linear
                ' search, and the first item with a matching ID wins.
                If m_ActivityRate_ActivityRateLK Is Nothing OrElse m_ActivityRate_ActivityRateLK.ID <> ActivityRate Then
                    m_ActivityRate_ActivityRateLK = Nothing
                    If ParentCollection IsNot Nothing Then
                        For Each itm In ParentCollection.ActivityRateLK
                            If itm.ID = ActivityRate Then
                                m_ActivityRate_ActivityRateLK = itm
                                Exit For
                            End If
                        Next
                    Else
                        For Each itm In ActivityRateLK
                            If itm.ID = ActivityRate Then
                                m_ActivityRate_ActivityRateLK = itm
                                Exit For
                            End If
                        Next
                    End If
                End If
                ' If no item matched, the cache is left empty and Nothing is returned.
                Return m_ActivityRate_ActivityRateLK
            End If

        End Get
        Set(ByVal Value As LKActivityRateViewModel)
            m_ActivityRate_ActivityRateLK = Value
            ' Setting Nothing only clears the cache; ActivityRate keeps its value, so the next get
            ' finds the item again by that ID.
            If m_ActivityRate_ActivityRateLK Is Nothing Then
            Else
                If ActivityRate <> m_ActivityRate_ActivityRateLK.ID OrElse ActivityRate Is Nothing Then
                    ActivityRate = m_ActivityRate_ActivityRateLK.ID
                    ' When attached, the modified flag goes to the parent collection instead of
                    ' the row.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityRate_DisplayName() As String
        Get
            ' Design mode returns a placeholder so the designer renders without lookup data.
            If Bootstrapper.IsDesignMode = True Then Return "(DisplayName)"
            Dim myLK = ActivityRate_ActivityRateLK
            If myLK Is Nothing Then Return Nothing
            Return myLK.DisplayName
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_ProvisionRate_Visible() As Boolean
        Get
            ' Dinamic is treated like Always, and any unlisted result hides the field.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_ProvisionRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dinamic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
End Class
