Imports System.Windows
Imports Tortenix.Xperios.ViewModels

Public Class StyleManager
    Implements IStyleManager

    Private Shared CurrentTheme As String = ""
    'keeps the mergeddictionaries compatible with the classes which expect 'Tortenix.xaml' to be the base resources file
    Public Sub SetStyle(Optional ThemeName As String = "Dark") Implements IStyleManager.SetStyle
        If Application.Current Is Nothing Then Exit Sub 'exit when there's no application (e.g. design mode)

        ' Theme file is Tortenix plus ThemeName, so "RoyalDark" loads TortenixRoyalDark.xaml.
        Dim NewTheme = New ResourceDictionary() With {.Source = New Uri($"pack://application:,,,/Tortenix.Core.WPF;component/Themes/Tortenix{ThemeName}.xaml", UriKind.Absolute)}

        Dim OldTheme = New ResourceDictionary() With {.Source = New Uri($"pack://application:,,,/Tortenix.Core.WPF;component/Themes/Tortenix.xaml", UriKind.Absolute)}


        ' Loading both first means a missing theme file throws before existing resources are
        ' cleared.
        Application.Current.Resources.Clear()
        CurrentTheme = ThemeName
        Dim NewApplicationResources = New ResourceDictionary()
        NewApplicationResources.MergedDictionaries.Add(NewTheme)
        ' Merged dictionaries added later win on duplicate keys, so Tortenix.xaml overrides the
        ' theme for keys both define.
        NewApplicationResources.MergedDictionaries.Add(OldTheme)
        Application.Current.Resources = NewApplicationResources
    End Sub

    Public Function GetCurrentTheme() As String Implements IStyleManager.GetCurrentTheme
        Return CurrentTheme
    End Function
End Class
