Imports Tortenix.Core.ViewModels

''' <summary>
''' List of icons used only in this Xperios application.
''' </summary>
''' <remarks>
''' Designed to be over-ridden by the founding application if necessary.
''' </remarks>
Public Class XperiosIcons

	Inherits IconProviderBase(Of XperiosIcons)

End Class
