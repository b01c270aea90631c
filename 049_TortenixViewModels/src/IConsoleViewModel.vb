' Console contract: lookup flags, a collection display container, and a toolbar refresh broadcast.
Imports Tortenix.Core.ViewModels

Public Interface IConsoleViewModel

	Property ShowLookup As Boolean
	ReadOnly Property LookupPanelVisible As Boolean
	Property CollectionDisplayContainerViewModel As CollectionDisplayContainerViewModel

	Sub BroadcastRefreshToolbar()

End Interface
