''' <summary>
''' A dialog that builds its lookup list from a string parameter.
''' </summary>
Public Interface IDialogWithList
    Inherits IUpdateableViewModel

    Function InitialiseList(Param As String) As ILKBaseViewModelCollection

End Interface
