Imports Tortenix.Xperios.Core

''' <summary>
''' Contract for a record card screen: one record by ID, with its lookup, menu, tabs and add,
''' undo, delete and restore actions.
''' </summary>
Partial Public Interface IRecordCardBaseViewModel
    Inherits IUpdateableViewModel


    ReadOnly Property DisplayName As String

    ''' <summary>
    ''' Takes the lookup view model and the menu item together.
    ''' </summary>
    Sub RecordCardViewModelInitialise(vmLK As ILKBaseViewModel, MenuItem As MenuItem)

End Interface
