' Supplies WPF-backed measurements to core view-model code through IVisualFactory. GetTextSize
' maps the core font enums onto WPF typeface settings. It then lays the text out with
' FormattedText in the current culture and returns the width and height rounded to whole units.
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Documents
Imports System.Windows
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media.Drawing
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports System.Runtime.InteropServices
Imports Infragistics.Windows.Controls
Imports Infragistics.Windows.Editors
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Xperios.Core



Public Class VisualFactory : Implements Tortenix.Core.ViewModels.IVisualFactory

    <Obsolete>
    Public Function GetTextSize(Text As String, ByVal FontFamilyName As String, ByVal Fontsize As Int16, FontStyle As Tortenix.Core.ViewModels.TortenixCoreEnums.FontStyleEnum, FontWeight As TortenixCoreEnums.FontWeightEnum) As Tortenix.Core.ViewModels.VisualSize _
        Implements Tortenix.Core.ViewModels.IVisualFactory.GetTextSize
        Dim WPFFontFamily As New FontFamily(FontFamilyName)
        Dim WPFFontStyle As FontStyle
        WPFFontStyle = New FontStyle
        ' Enum values not listed here leave WPFFontStyle at its default-constructed value; the
        ' weight mapping below behaves the same way.
        Select Case FontStyle
            Case TortenixCoreEnums.FontStyleEnum.Italic
                WPFFontStyle = FontStyles.Italic
            Case TortenixCoreEnums.FontStyleEnum.Normal
                WPFFontStyle = FontStyles.Normal
            Case TortenixCoreEnums.FontStyleEnum.Oblique
                WPFFontStyle = FontStyles.Oblique
        End Select
        Dim WPFFontWeight As New FontWeight
        Select Case FontWeight
            Case TortenixCoreEnums.FontWeightEnum.Normal
                WPFFontWeight = FontWeights.Normal
            Case TortenixCoreEnums.FontWeightEnum.Bold
                WPFFontWeight = FontWeights.Bold
        End Select
        ' Stretch is always Normal; the core enums carry no stretch setting.
        Dim WPFTypeFace As New System.Windows.Media.Typeface(WPFFontFamily, WPFFontStyle, WPFFontWeight, FontStretches.Normal)

        ' Fontsize is used directly as the WPF em size, in device-independent units. The brush has
        ' no effect on the measured size.
        Dim WPFSymbolText As New System.Windows.Media.FormattedText(Text, System.Globalization.CultureInfo.CurrentCulture, FlowDirection.LeftToRight, WPFTypeFace, Fontsize, Brushes.Black)

        ' Math.Round with 0 digits rounds halves to even, so 12.5 becomes 12 and 13.5 becomes 14.
        Return New VisualSize(Math.Round(WPFSymbolText.Width, 0), Math.Round(WPFSymbolText.Height, 0))



    End Function


End Class
