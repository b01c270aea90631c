''' <summary>
''' None is zero, which is the default for an unset field of this type.
''' </summary>
Public Enum formDisplayType As Integer
    None = 0
    SingleDisplay = 1
    MultpleDisplay = 2
    ' The modes the dashboard's callers name: each its own, as the forms tell them apart, but for
    ' the card opened over the console's list (Properties, as the console opens a listed row): the
    ' card keeps that list under Lookup, steps through it under frmRecordCard, offers New and
    ' Delete under Edit, and each form updates the list's row on a save under the name its UpdateOK
    ' tests. AddNew and View stay apart: Parent's Create and the view-only contact buttons use
    ' them for a card without that list (as SingleDisplay is the single provision type card's).
    [Add] = MultpleDisplay
    [AddNew] = 4
    [Change] = MultpleDisplay
    [Create] = 7
    [Dialog] = 8
    [Display] = 9
    [Display_Edit] = MultpleDisplay
    [Edit] = MultpleDisplay
    [EditData] = MultpleDisplay
    [Editable] = 13
    [Fullscreen] = MultpleDisplay
    [Insert] = 15
    [Lookup] = MultpleDisplay
    [Maintenance] = MultpleDisplay
    [ModalUpdate] = MultpleDisplay
    [Modify] = MultpleDisplay
    [Properties] = MultpleDisplay
    [RecordCard] = MultpleDisplay
    [Searching] = MultpleDisplay
    [Support] = 23
    [Update] = MultpleDisplay
    [UpdateRec] = MultpleDisplay
    [View] = 26
    [dataDisplay] = MultpleDisplay
    [frmDisplaySelect] = MultpleDisplay
    [frmRecordCard] = MultpleDisplay
End Enum
