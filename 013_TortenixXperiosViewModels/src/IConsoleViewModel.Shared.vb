Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

''' <summary>
''' Contract for the console held in XperiosViewModel.ConsoleViewModel; shared helpers reach the
''' console only through these members.
''' </summary>
Public Interface IConsoleViewModel
    Property CollectionDisplayContainerViewModel As CollectionDisplayContainerViewModel

    Property ConnectionState As String

End Interface
