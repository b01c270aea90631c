''' <summary>
''' A dialog that builds its lookup list from a string parameter.
''' </summary>
Partial Public Interface IDialogWithList
    Inherits IUpdateableViewModel


End Interface
