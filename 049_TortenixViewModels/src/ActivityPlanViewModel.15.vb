' Loads the activity plan's years only once: it builds a year collection linked to the parent
' record card, the container and this view model, fills it for this plan's ID, raises a change
' notice for the collection, then sets a flag so later calls do nothing.
Imports Tortenix.Core
Imports Tortenix.Core.Base
Imports Tortenix.Core.Collections
Imports Tortenix.Core.Interfaces
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.ViewModels.ActivityPlanTermItemRowViewModel
Imports Tortenix.ViewModels.ActivityPlanViewModel
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports System.Data.SqlClient
Imports System.Threading.Tasks

Partial Public Class ActivityPlanViewModel
    Inherits ListModifyItemBaseViewModel

    Public Enum VMActivityPlanListLookupEnum
        Teacher = 0
    End Enum

#Region "Constructors"


#End Region

#Region "Build"

#End Region

#Region "Methods"

#Region "Activity Plan Years"
    '*** Load ***
    Public Async Function LoadActivityPlanYearsAsync() As Task
        ' The flag is set last, after the await, so if GetActivityPlanYears throws, the flag stays
        ' False and the next call rebuilds the collection and tries again.
        If Not ActivityPlanYearsLoaded Then
            '1 Build
            ActivityPlanYearViewModelCollection = New ActivityPlanYearViewModelCollection(ParentRecordCardViewModel, ParentContainerViewModel, Me, False)

            '2 Populate
            Await ActivityPlanYearViewModelCollection.GetActivityPlanYears(ID)

            '3 Notify
            RaisePropertyChanged("ActivityPlanYearViewModelCollection")

            '4 Flag
            ActivityPlanYearsLoaded = True
        End If
    End Function
#End Region

#End Region

End Class
