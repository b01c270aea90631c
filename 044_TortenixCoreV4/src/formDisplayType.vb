''' <summary>
''' None is zero, which is the default for an unset field of this type.
''' </summary>
Public Enum formDisplayType As Integer
    None = 0
    SingleDisplay = 1
    MultpleDisplay = 2
    ' The modes the dashboard's callers name: each its own, as the forms tell them apart.
    [Add] = 3
    [AddNew] = 4
    [Change] = 5
    [Copy] = 6
    [Create] = 7
    [Dialog] = 8
    [Display] = 9
    [Display_Edit] = 10
    [Edit] = 11
    [EditData] = 12
    [Editable] = 13
    [Fullscreen] = 14
    [Insert] = 15
    [Lookup] = 16
    [Maintenance] = 17
    [ModalUpdate] = 18
    [Modify] = 19
    [Properties] = 20
    [RecordCard] = 21
    [Searching] = 22
    [Support] = 23
    [Update] = 24
    [UpdateRec] = 25
    [View] = 26
    [dataDisplay] = 27
    [frmDisplaySelect] = 28
    [frmRecordCard] = 29
End Enum
