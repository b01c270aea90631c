Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.Interfaces


Partial Public Class ConsoleViewModel
    Inherits BaseViewModel
    Implements IConsoleViewModel
    Implements IHelpPopup

#Region "Enum Constants"

    ''' <summary>
    ''' Specifies the screen mode for the console window
    ''' </summary>
    Public Enum DashboardModeEnum
        ''' <summary>
        ''' Values count up from 0 in declaration order, so Home is the default; inserting or
        ''' reordering members renumbers the rest.
        ''' </summary>
        Home
        ReleaseNotes
        Dashboards
        GetStarted
        KnowledgeBase
    End Enum

    ''' <summary>
    ''' The contact categories that ContactProxy.GetContactStatsAsync counts, keyed by their flag.
    ''' </summary>
    Public Enum DatabaseEnums
        ContactStatisticDebtor = XperiosEnums.ContactCategoryEnum.Debtor
        ContactStatisticSchool = XperiosEnums.ContactCategoryEnum.School
        ContactStatisticStaff = XperiosEnums.ContactCategoryEnum.Teacher
        ContactStatisticBooker = XperiosEnums.ContactCategoryEnum.Booker
        ContactStatisticPupil = XperiosEnums.ContactCategoryEnum.Pupil
    End Enum

#End Region

End Class
