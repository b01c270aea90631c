Imports System.Windows
Imports Tortenix.Core.ViewModels

Public Class StyleManager
	Implements iStyleManager

	Private Shared CurrentTheme As String = ""

	''' <summary>
	''' Each call adds two more merged dictionaries without removing earlier ones. Tortenix.xaml
	''' is added last, so its keys win over the theme file.
	''' </summary>
	Public Sub SetStyle(Optional ThemeName As String = "Dark") Implements IStyleManager.SetStyle
		If Application.Current Is Nothing Then
			Return
		End If
		CurrentTheme = ThemeName
		Dim dictionary6 As New ResourceDictionary()
		' "Dark" loads Themes/TortenixDark.xaml. Setting Source fails when that file is
		' missing.
		dictionary6.Source = New Uri(String.Format("pack://application:,,,/Tortenix.Core.WPF;component/Themes/Tortenix{0}.xaml", ThemeName), UriKind.Absolute)
		Application.Current.Resources.MergedDictionaries.Add(dictionary6)

		Dim resDictionary As New ResourceDictionary()
		resDictionary.Source = New Uri("pack://application:,,,/Tortenix.Core.WPF;component/Themes/Tortenix.xaml", UriKind.Absolute)
		Application.Current.Resources.MergedDictionaries.Add(resDictionary)
	End Sub

	Public Function GetCurrentTheme() As String Implements IStyleManager.GetCurrentTheme
		Return CurrentTheme
	End Function
End Class
