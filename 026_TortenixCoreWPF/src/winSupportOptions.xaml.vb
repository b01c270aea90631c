' After InitializeComponent, the window merges two resource dictionaries from the library's own
' assembly into its resources: the Dark theme file first, then the base theme file. Any load
' failure is caught and shown in a modal message box, and any dictionary not yet added is left
' out.
Imports System.Windows
Public Class winSupportOptions
    Inherits WindowBase
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Try
            Dim themeDictionary As New ResourceDictionary()
            themeDictionary.Source = New Uri(String.Format("pack://application:,,,/Tortenix.Core.WPF;component/Themes/Tortenix{0}.xaml", "Dark"), UriKind.Absolute)
            Me.Resources.MergedDictionaries.Add(themeDictionary)
            Dim baseDictionary As New ResourceDictionary()
            ' This dictionary is merged later, so where both files define a key, the base file's
            ' entry wins in lookups.
            baseDictionary.Source = New Uri("pack://application:,,,/Tortenix.Core.WPF;component/Themes/Tortenix.xaml", UriKind.Absolute)
            Me.Resources.MergedDictionaries.Add(baseDictionary)
        Catch ex As Exception
            MsgBox("Error loading Styles - " & ex.Message, MsgBoxStyle.ApplicationModal)
        End Try
    End Sub

End Class
