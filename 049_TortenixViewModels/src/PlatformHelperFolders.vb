Imports System.Runtime.CompilerServices
Imports Tortenix.Core.ViewModels

''' <summary>
''' GetApplicationDataFolder, the one-argument form in which V5's view models ask the platform
''' helper for a product's data folder: the production folder of ApplicationDataFolder.
''' </summary>
Friend Module PlatformHelperFolders

    <Extension>
    Public Function GetApplicationDataFolder(Helper As IPlatformHelper, ProductName As String) As String
        Return Helper.ApplicationDataFolder(ProductName, True)
    End Function

End Module
