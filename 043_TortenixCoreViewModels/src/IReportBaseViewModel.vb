''' <summary>
''' Declares a report view model: menu item, lookup loading, report and initial-state definition,
''' and an untyped PropertyModified.
''' </summary>
Public Interface IReportBaseViewModel
    Inherits IBaseViewModel

    Property ItemTypeDsc As String
    Property MenuItem As MenuItem

    Sub LoadAutoLookups()
    Sub LoadLookups()
    Function DefineReports() As Boolean
    Sub DefineInitialState()
    Sub PropertyModified(PropertyName As String, OldValue As Object)
End Interface
