' Declares the enumerations the activity plan view model collection uses for list or grid display,
' the current editing mode, model lookups and tab selection; they are plain values with no
' behaviour of their own.
Imports System.Text.Json
Imports System.Text.Json.Serialization
Imports Azure.Storage.Blobs
Imports Azure.Storage.Blobs.Models
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataCache
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ActivityPlanViewModelCollection

    Inherits ListBaseViewModelCollection(Of ActivityPlanViewModel)
    Implements IHelpPopup
    Implements IActivityClientViewModel      'for recurrence on the activity plan viewmodel...and for calendar generated dates panel.
    Implements IExcelViewModel

#Region "Enums"

    ''' <summary>
    ''' Numbering starts at 1, so a variable of this type left at its default of 0 matches no named
    ''' member; the applications enum below follows the same pattern.
    ''' </summary>
    Public Enum ActivityPlanDisplayTypeEnum
        ActivityPlanList = 1
        ActivityPlanGrid = 2
    End Enum

    Public Enum ApplicationsDisplayTypeEnum
        ApplicationsList = 1
        ApplicationsGrid = 2
    End Enum

    ''' <summary>
    ''' Blank, NoMode, None and NotSet all equal 0, so a test against any of them matches the same
    ''' value.
    ''' </summary>
    Public Enum ActivityPlanModeEnum
        Blank = 0
        ViewMode = 1
        EditMode = 2
        CreateMode = 3
        Create1To1Mode = 4

        FindVenueMode = 5
        EditRecurrenceMode = 6
        ' Spellings the callers use for the blank mode.
        NoMode = 0
        [None] = 0
        NotSet = 0
        PupilAllocate = 7
    End Enum

    ''' <summary>
    ''' Enum for looking up in ActivityPlanModel
    ''' </summary>
    Public Enum VMActivityPlanListLookupEnum
        TaskResult = 0
        RegisterKey = 1
        LeaveReason = 2
        AcademicYearTerm = 3
        Teacher = 4
        TeacherContract = 5
    End Enum


    ''' <summary>
    ''' Pupils and Participants both equal 2, so either name selects the same tab, and Attendance
    ''' follows at 3.
    ''' </summary>
    Public Enum ActivityPlanTabEnum
        Detail = 0
        Schedule = 1
        Pupils = 2
        Participants = 2
        Attendance = 3
        Statistics = 4
    End Enum

#End Region

End Class
