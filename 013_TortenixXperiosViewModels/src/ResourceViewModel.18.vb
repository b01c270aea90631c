' Adds to ResourceViewModel an awaitable school-lookup loading step and the enums that number its
' tabs and name its resource list lookups.
Option Explicit On
Option Infer Off
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.ResourceModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Client

Partial Public Class ResourceViewModel
    Implements IActivityServiceViewModel



#Region "LKSchoolID"
    'SchoolID

    Private Async Function EnsureSchoolLoadedAsync() As Task
        ' Awaiting here means callers resume only after the inner load has finished.
        Await EnsureSchoolID_SchoolLKLoadedAsync()
    End Function


#End Region

    Private Sub SwitchSCECEntitlementRate()



    End Sub


    ''' <summary>
    ''' The explicit values 0 to 3 follow the tab order, so a tab can be mapped by its index.
    ''' </summary>
    Public Enum TabIndexEnum
        tabDetail = 0
        tabHires = 1
        tabAssignments = 2
        tabRepair = 3
    End Enum

    ''' <summary>
    ''' With no explicit values, ResourceCategory is 0 and Repairer is 1.
    ''' </summary>
    Public Enum VMResourceListLookupEnum
        ResourceCategory 'LKResourceHireViewModelCollection "ResourceCategories"
        Repairer 'LKResourceHireViewModelCollection "Repairers"
    End Enum


End Class
