''' <summary>
''' Contract for a grid of pupil activities: Show flags choose which column groups and actions
''' appear, label strings name the columns, and a nested enumeration holds the current view mode,
''' whose default is None at 0. ShowDepositColumns, ShowAddPupil and ShowEditPupil are read-only, so
''' callers cannot set them through this interface.
''' </summary>
Public Interface IPupilActivityCollectionViewModel

#Region " Enumerations "

    Enum PupilActivityViewModeEnum
        None
        Summary
        TransferToStudy
        TransferToGroup
        AddPupil
        ProgressStudy
        EditPupil
    End Enum

#End Region

#Region " Properties "

    Property ShowPupilDetailsInGrid As Boolean
    Property ShowActivityDscInGrid As Boolean
    Property ShowFinanceInGrid As Boolean
    Property ShowDebtor As Boolean
    Property ShowPupil As Boolean
    ReadOnly Property ShowDepositColumns As Boolean
    Property PupilActivityViewMode As PupilActivityViewModeEnum

    ReadOnly Property FirstName_ColLabel As String
    ReadOnly Property LastName_ColLabel As String
    ReadOnly Property ActivityType_ColLabel As String
    ReadOnly Property ActivityDsc_ColLabel As String
    ReadOnly Property ActivityDate_ColLabel As String
    ReadOnly Property ActivityTransValue_ColLabel As String
    ReadOnly Property ActivityBalance_ColLabel As String
    ReadOnly Property ActivityStatusDsc_ColLabel As String

    ReadOnly Property ShowAddPupil As Boolean
    ReadOnly Property ShowEditPupil As Boolean

#End Region

End Interface
