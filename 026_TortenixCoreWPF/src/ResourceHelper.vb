' Central lookups for icons and named WPF resources. Icon text comes from an iIconProvider
' resolved through Bootstrapper or from the built-in CoreIcons, tried in an order that differs per
' method. Resources are read from the running Application. Font families and a CoreIcons instance
' are built lazily on first use and then shared.
Imports System.Windows.Media
Imports System.Windows
Imports Tortenix.Core.ViewModels
Public Class ResourceHelper
  Private Shared ReadOnly ContentFontFamily As New Lazy(Of FontFamily)(Function() CType(GetResource("Tortenix_ContentFontFamily"), FontFamily))
  Private Shared ReadOnly MaterialDesignFontFamily As New Lazy(Of FontFamily)(Function() CType(GetResource("MaterialDesignIcons"), FontFamily))
  Private Shared ReadOnly CoreIcons As New Lazy(Of CoreIcons)(Function() New CoreIcons)

  Public Shared Function GetIconFromCommandKey(CommandKey As String) As String
    ' In the designer no menu data is consulted and the result is Nothing.
    If Bootstrapper.IsDesignMode Then
      Return Nothing
    End If
    Dim MyMenuItem As MenuItem = MenuManager.GetMenuItem(CommandKey)
    If MyMenuItem IsNot Nothing Then
      Return GetIcon(MyMenuItem.ItemIconName)
    End If
    Return Nothing
  End Function
  Public Shared Function GetPathGeometry(IconName As String) As Geometry
    Dim IconText As String
    ' Here the built-in icons win and the provider is asked only when CoreIcons has no entry;
    ' GetIcon uses the opposite order and the shared lazy instance.
    IconText = New CoreIcons().GetIcon(IconName)
    If IconText Is Nothing Then
      Dim MyIconProvider = Bootstrapper.Resolve(GetType(iIconProvider))
      If MyIconProvider IsNot Nothing Then
        IconText = MyIconProvider.GetIcon(IconName)
      End If
    End If
    If IconText IsNot Nothing Then
      Dim converter As New GeometryConverter
      ' The icon text is parsed as path markup, so it must be valid geometry mini-language.
      Return converter.ConvertFromInvariantString(IconText)
    End If
    Return Nothing
  End Function
  Public Shared Function GetIcon(IconName As String) As Object
    Dim IconText As String = Nothing
    Dim MyIconProvider = Bootstrapper.Resolve(GetType(iIconProvider))
    If MyIconProvider IsNot Nothing Then
      IconText = MyIconProvider.GetIcon(IconName)
    End If
    If IconText Is Nothing Then
      IconText = CoreIcons.Value.GetIcon(IconName)
    End If
    Return IconText
  End Function
  Public Shared Function GetResource(ResourceKey As String) As Object
    ' FindResource throws when the key is not found in any reachable dictionary.
    Return Application.Current.FindResource(ResourceKey)
  End Function
  Public Shared Function GetStdColourBrush(StandardColour As TortenixCoreEnums.StandardColoursEnum) As Object
    ' The key is "Brush_" followed by the enum member's name.
    Return GetResource("Brush_" & StandardColour.ToString)
  End Function
End Class
