' Holds the Diary_SelectDiaryForExportViewModel items and the parent view models they reach
' through ParentCollection. Constructors record the parents before calling InitialiseViewModel and
' DefineMenuToolBar, and Add wraps a model in a new item that joins this list.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class Diary_SelectDiaryForExportViewModelCollection
	Inherits ListBaseViewModelCollection(Of Diary_SelectDiaryForExportViewModel)

#Region "Constructors & Destructors"

	Public Sub New()

	End Sub

	''' <summary>
	''' Used for a top-level list inside a container: there is no updateable or parent view model,
	''' and IsDependancyViewModel is False.
	''' </summary>
	Public Sub New(ParentContainerViewModel As IContainerViewModel)

		ParentUpdateableViewModel = Nothing
		ParentViewModel = Nothing
		IsDependancyViewModel = False
		Me.ParentContainerViewModel = ParentContainerViewModel
		InitialiseViewModel()
		DefineMenuToolBar()

	End Sub

	Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
				   ParentContainerViewModel As IContainerViewModel,
				   Optional ParentViewModel As IUpdateableViewModel = Nothing)

		Me.ParentUpdateableViewModel = ParentUpdateableViewModel
		' When omitted, ParentViewModel defaults to the updateable parent.
		If ParentViewModel Is Nothing Then
			Me.ParentViewModel = ParentUpdateableViewModel
		Else
			Me.ParentViewModel = ParentViewModel
		End If
		Me.ParentContainerViewModel = ParentContainerViewModel
		InitialiseViewModel()
		DefineMenuToolBar()

	End Sub

	Public Function Add(Diary_SelectDiaryForExportModel As Diary_SelectDiaryForExportModel) As Diary_SelectDiaryForExportViewModel

		' The item constructor, called with attach True, puts the item into VmList. The With
		' initializer assigns the model only after that constructor, including its initialisation
		' calls, has finished.
		Add = New Diary_SelectDiaryForExportViewModel(Me, True) With {.ItemModel = Diary_SelectDiaryForExportModel}

	End Function

#End Region

End Class
