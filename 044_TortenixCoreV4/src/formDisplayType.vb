''' <summary>
''' None is zero, which is the default for an unset field of this type.
''' </summary>
Public Enum formDisplayType As Integer
    None = 0
    SingleDisplay = 1
    MultpleDisplay = 2
    ' The names the dashboard's callers use, as aliases.
    [Add] = None
    [AddNew] = None
    [Change] = SingleDisplay
    [Copy] = None
    [Create] = None
    [Dialog] = MultpleDisplay
    [Display] = SingleDisplay
    [Display_Edit] = SingleDisplay
    [Edit] = SingleDisplay
    [EditData] = SingleDisplay
    [Editable] = SingleDisplay
    [Fullscreen] = SingleDisplay
    [Insert] = None
    [Lookup] = MultpleDisplay
    [Maintenance] = SingleDisplay
    [ModalUpdate] = SingleDisplay
    [Modify] = SingleDisplay
    [Properties] = SingleDisplay
    [RecordCard] = SingleDisplay
    [Searching] = MultpleDisplay
    [Support] = SingleDisplay
    [Update] = SingleDisplay
    [UpdateRec] = SingleDisplay
    [View] = SingleDisplay
    [dataDisplay] = SingleDisplay
    [frmDisplaySelect] = MultpleDisplay
    [frmRecordCard] = SingleDisplay
End Enum
