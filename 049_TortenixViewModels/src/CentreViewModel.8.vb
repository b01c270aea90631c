' Declares enumerations for this part of the centre record-card view model: tab positions, tab
' names and lookup lists.
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class CentreViewModel
    Inherits RecordCardBaseViewModel(Of CentreModel)
    Implements IContactTypeViewModel

    ''' <summary>
    ''' Values follow declaration order, so Detail is 0.
    ''' </summary>
    Private Enum TabEnum
        Detail
        Schedule
        Applications
    End Enum

    Private Enum TabNameEnum
        tabDetail
        tabSchedule
        tabApplication
    End Enum

    ''' <summary>
    ''' Public, unlike the tab enums.
    ''' </summary>
    Public Enum vmCentreListLookupEnum
        AcademicYear
        JobRole
        Activity
        ServiceType
        Subject
        LedgerCode
        ActivityCancelReason
        Group
        ActivitySection
        ActivityLevel
        User
        VenueRoom
    End Enum


End Class
