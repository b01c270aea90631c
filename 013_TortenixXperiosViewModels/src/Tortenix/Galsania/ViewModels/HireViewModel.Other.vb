Option Explicit On
Option Strict On

Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Galsania.Core
Imports Tortenix.Galsania.Models

' Lines of another version moved out of HireViewModel.vb (out of the build, see the vbproj)
Namespace Global.Tortenix.Xperios.ViewModels

	Partial Public Class HireViewModel

	''' <summary>
	''' Returns without loading anything when there is no progressed-from hire ID. Every
	''' ProgressedFrom_ property reads ProgressedFrom_HireLK, so without a loaded lookup they return
	''' Nothing or their type defaults.
	''' </summary>
	Public Async Function EnsureProgressedFrom_HireLKLoadedAsync() As Task
		If ProgressedFrom_HireLK_ID.HasValue = False Then Return
		' GetLKAsync runs only when LoadCheckAsync returns False. The steps are awaited in order,
		' so EnsureLoadedAsync below acts on whatever the lookup step left in
		' ProgressedFrom_HireLK.
		If Await GetStateModel().LoadCheckAsync(VM_ProgressedFrom_HireLK, m_ProgressedFrom_HireLK) = False Then Await GetStateModel().GetLKAsync(VM_ProgressedFrom_HireLK, m_ProgressedFrom_HireLK)
		Await ProgressedFrom_HireLK.EnsureLoadedAsync()
	End Function

	End Class

End Namespace
