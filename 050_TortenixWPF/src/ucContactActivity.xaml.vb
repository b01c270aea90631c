''' <summary>
''' A communication's recipient (ContactActivityItemViewModel, opened by ContactActivityManager in
''' a dialog panel): who it went to and at which address, as copy or blind copy, when it was
''' viewed, its annotation, and the panel's toolbar.
''' </summary>
Public Class ucContactActivity
End Class
