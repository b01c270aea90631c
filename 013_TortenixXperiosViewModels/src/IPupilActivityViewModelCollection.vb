' Declares a collection of pupil activities shown in a grid. Flags choose which columns and
' parties are shown, and a view mode selects the current task. The collection also loads lookups
' and holds a filter next to a read-only default filter.
Imports Tortenix.Xperios.Core

Public Interface IPupilActivityViewModelCollection
    Inherits IUpdateableViewModel
    Inherits IListBaseViewCollection


    ''' <summary>
    ''' Values are explicit and skip 9 and 12; None is 0, so it is the value of a
    ''' PupilActivityViewMode never assigned.
    ''' </summary>
    Enum PupilActivityViewModeEnum
        None = 0
        Summary = 1
        TransferAuditionToStudy = 2
        TransferAuditionToGroup = 3
        AddPupil = 4
        ProgressStudy = 5
        EditDetail = 6
        WithdrawalRequest = 7
        TransferStudyToStudy = 8
        InviteAudition = 10
        AddHire = 11
        OfferTuition = 13
        ChangeStartTuition = 14
    End Enum

    ''' <summary>
    ''' ShowAcademicYearInGrid, ShowDepositColumns, ShowAddPupil and ShowEditDetail are read-only,
    ''' unlike the other Show flags, so callers cannot set them through this interface.
    ''' </summary>
    ReadOnly Property ShowAcademicYearInGrid As Boolean
    Property ShowPupilDetailsInGrid As Boolean
    Property ShowDebtorContactNameInGrid As Boolean
    Property ShowTeacherDetailsInGrid As Boolean
    Property ShowVenueInGrid As Boolean
    Property ShowActivityTypeInGrid As Boolean
    Property ShowActivityDscInGrid As Boolean
    Property ShowStatusInGrid As Boolean
    Property ShowFinanceInGrid As Boolean
    Property ShowDebtor As Boolean
    Property ShowBooker As Boolean
    Property ShowPupil As Boolean
    Property ShowTeacher As Boolean
    ReadOnly Property ShowDepositColumns As Boolean
    Property PupilActivityViewMode As PupilActivityViewModeEnum
    ReadOnly Property ShowAddPupil As Boolean
    ReadOnly Property ShowEditDetail As Boolean

    Function LoadLookupsAsync() As Task(Of Boolean)
    ReadOnly Property DefaultFilter As String
    Property Filter As String
End Interface
