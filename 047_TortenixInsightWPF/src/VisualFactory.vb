' Measures how large a text string renders in a given font family, size, style and weight, using
' WPF formatted text, and returns the size rounded to whole units.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Media
Imports Tortenix.Core.ViewModels

Public Class VisualFactory
	Implements IVisualFactory

	<Obsolete>
	Public Function GetTextSize(Text As String, FontFamilyName As String, Fontsize As Short, FontStyle As TortenixCoreEnums.FontStyleEnum, FontWeight As TortenixCoreEnums.FontWeightEnum) As VisualSize Implements IVisualFactory.GetTextSize
		Dim fontFamily As New FontFamily(FontFamilyName)

		Dim style As New FontStyle()
		' Style and weight values that have no case here keep the default-constructed WPF value.
		Select Case FontStyle
			Case TortenixCoreEnums.FontStyleEnum.Italic
				style = FontStyles.Italic
			Case TortenixCoreEnums.FontStyleEnum.Normal
				style = FontStyles.Normal
			Case TortenixCoreEnums.FontStyleEnum.Oblique
				style = FontStyles.Oblique
		End Select


		Dim weight As New FontWeight()

		Select Case FontWeight
			Case TortenixCoreEnums.FontWeightEnum.Normal
				weight = FontWeights.Normal

			Case TortenixCoreEnums.FontWeightEnum.Bold
				weight = FontWeights.Bold

		End Select

		Dim typeface As New Typeface(fontFamily, style, weight, FontStretches.Normal)

		' The brush colour does not affect the measured size.
		Dim formattedText = New FormattedText(Text, CultureInfo.CurrentCulture, FlowDirection.LeftToRight, typeface, Fontsize, Brushes.Black)

		' Both dimensions round to the nearest whole number with midpoints going to even, so 12.5
		' gives 12 and 13.5 gives 14.
		Return New VisualSize(Math.Round(formattedText.Width, 0), Math.Round(formattedText.Height))

		'' This is where you can see how to work with text:
		'' https://docs.microsoft.com/en-us/dotnet/api/system.windows.media.textformatting.textformatter?view=netcore-3.0

	End Function
End Class
