' Contract for report view models: a processing flag, item type text and a menu item, two lookup
' loaders, report definition that returns success as a Boolean, initial state setup, and a hook
' that takes a changed property's name and old value.
Imports Tortenix.Core.ViewModels

Public Interface IReportBaseViewModel

#Region " Properties "

    Property Processing As Boolean
    Property ItemTypeDsc As String
    Property MenuItem As MenuItem

#End Region

    Sub LoadAutoLookups()
    Sub LoadLookups()

    Function DefineReports() As Boolean

    Sub DefineInitialState()

    Sub PropertyModified(ByVal PropertyName As String, ByVal OldValue As Object)

End Interface
