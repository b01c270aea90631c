' Resolves and sets the activity-rate lookup entry for an invoice line, exposes that entry's
' display text, and reports whether a related field is visible. The getter finds the lookup item
' whose ID matches the line's ActivityRate value and caches the match. It uses the owning
' ActivityRateViewModel's entry when the line sits under one, and otherwise searches the parent
' collection's list or the line's own list. The setter writes the chosen item's ID back into
' ActivityRate and marks a change.
Imports Tortenix.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ClientServices

Partial Public Class DLInvoiceLineViewModel



    Public Property ActivityRate_ActivityRateLK As LKActivityRateViewModel
        Get
            If ActivityRate.HasValue Then
                ' The check uses an exact type match, so a subclass of ActivityRateViewModel as
                ' parent skips this branch and falls through to the list search.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(ActivityRateViewModel) Then
                    Return CType(ParentCollection.ParentUpdateableViewModel, ActivityRateViewModel).LKActivityRateViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.ActivityRateLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso ActivityRateLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cache is reused only while its ID still equals ActivityRate. After the
                    ' ID changes, the cache is cleared and searched again, and if no item matches,
                    ' Nothing is returned.
                    If m_ActivityRate_ActivityRateLK Is Nothing OrElse m_ActivityRate_ActivityRateLK.ID <> ActivityRate Then
                        m_ActivityRate_ActivityRateLK = Nothing
                        If ParentCollection IsNot Nothing Then
                            For Each lookupItem As LKActivityRateViewModel In ParentCollection.ActivityRateLK
                                If lookupItem.ID = ActivityRate Then
                                    m_ActivityRate_ActivityRateLK = lookupItem
                                    Exit For
                                End If
                            Next
                        Else
                            For Each lookupItem As LKActivityRateViewModel In ActivityRateLK
                                If lookupItem.ID = ActivityRate Then
                                    m_ActivityRate_ActivityRateLK = lookupItem
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    Return m_ActivityRate_ActivityRateLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKActivityRateViewModel)
            ' Assigning Nothing clears the cache but leaves ActivityRate untouched.
            m_ActivityRate_ActivityRateLK = value
            If m_ActivityRate_ActivityRateLK IsNot Nothing Then
                ' When ActivityRate is Nothing, the <> comparison yields Nothing, so the Is
                ' Nothing clause is what lets a first assignment through.
                If ActivityRate <> m_ActivityRate_ActivityRateLK.ID Or ActivityRate Is Nothing Then
                    ActivityRate = m_ActivityRate_ActivityRateLK.ID
                    ' A line attached to a collection reports its change through that collection
                    ' rather than through itself.
                    If Me.Attached Then
                        ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityRate_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                Return ActivityRate_ActivityRateLK?.DisplayName
            End If
        End Get
    End Property



















    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_ProvisionRate_Visible As Boolean
        Get
            ' Default counts as visible, and any other unrecognised result hides the field.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_ProvisionRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property













End Class
