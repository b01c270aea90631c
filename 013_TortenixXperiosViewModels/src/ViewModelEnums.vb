''' <summary>
''' Enums shared by the view models for borders, console display modes, delete outcomes, report
''' display objects, dragging, field explorer items, summaries, formula values and alignment.
''' </summary>
Public Enum BorderTypeEnum
    None = 0
    SingleLine = 1
    DoubleLine = 2
End Enum

Public Enum ConsoleViewDisplayModeEnum
    StartUp = 0
    Home = 1
    RecordCardDataDisplay = 2
    SelectDatabase = 3
    TaskDisplay = 4
    SingleCardDataDisplay = 5
    UtilityDisplay = 6
    DashboardDisplay = 7
    ReportDisplay = 8
    ''' <summary>
    ''' Numbering skips 9 and 12 to 14, so the values are not contiguous; for example, casting 9
    ''' gives an unnamed value.
    ''' </summary>
    RequestPinDisplay = 10
    RegisterDatabase = 11
    UtilityListDisplay = 15
End Enum

Public Enum DeleteOptionEnum
    OKToDelete = 0
    OKToArchive = 1
    RejectDelete = 2
    Deleted = 3
    Archived = 4
    RejectArchive = 5
End Enum

Public Enum DisplayObjectTypeEnum
    None = 0
    DataField = 1
    TextField = 2
    Shape = 3
    SummaryField = 4
    SubReport = 5
    Image = 6
    LocalField = 7
    FormulaField = 8
    SpecialField = 9
End Enum

Public Enum DragDirection
    None = 0
    Move = 1
    ExtendNorth = 2
    ExtendNorthEast = 3
    ExtendEast = 4
    ExtendSouthEast = 5
    ExtendSouth = 6
    ExtendSouthWest = 7
    ExtendWest = 8
    ExtendNorthWest = 9
End Enum

Public Enum DragTypeEnum
    None = 0
    SubArea = 1
    DisplayObject = 2
End Enum

Public Enum FieldExplorerItemTypeEnum
    DatabaseField = 0
    LocalField = 1
    FormulaField = 2
    Shape = 3
    Image = 4
    SpecialField = 5
End Enum

Public Enum FieldSummaryTypeEnum
    Sum = 0
    Ave = 1
    Max = 2
    Min = 3
    Count = 4
End Enum

Public Enum FormulaValueTypeEnum
    ''' <summary>
    ''' Brackets let the keywords serve as member names. [True] is 0 and [False] is 1, so neither
    ''' matches Visual Basic's conversion of True to -1.
    ''' </summary>
    [True] = 0
    [False] = 1
    Formula = 2
End Enum

Public Enum HorizontalAlignmentEnum
    Left = 0
    Centre = 1
    Right = 2
End Enum
