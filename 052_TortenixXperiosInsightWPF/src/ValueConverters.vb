' WPF binding converters that turn report and core enum values, colour strings and a
' flag-plus-formula pair into Visibility, brushes, text alignment and text decorations. Input of
' the wrong type or count gives Nothing rather than an error. Every ConvertBack throws, so these
' converters suit one-way bindings only.
#Region "Imports"

Imports System.Globalization
Imports Tortenix.Xperios.ViewModels
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Media
Imports Tortenix.Core.ViewModels
Imports System.Windows.Markup

#End Region

''' <summary>
''' Maps BorderTypeEnum to Visibility. None is collapsed and SingleLine is visible. Any other border
''' type is visible unless the parameter is "Outer". Values that are not a BorderTypeEnum give
''' Nothing.
''' </summary>
Public Class BorderVisibleConverter
	Implements IValueConverter

	Private Function IValueConverter_Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert


		If value IsNot Nothing And TypeOf value Is BorderTypeEnum Then
			Select Case CType(value, BorderTypeEnum)
				Case BorderTypeEnum.None
					Return Visibility.Collapsed

				Case BorderTypeEnum.SingleLine
					Return Visibility.Visible

				Case Else

					' This is a late-bound comparison, and a missing parameter does not equal
					' "Outer", so the border stays visible.
					If parameter = "Outer" Then
						Return Visibility.Collapsed
					End If

					Return Visibility.Visible

			End Select

		End If
		Return Nothing

	End Function

	Private Function IValueConverter_ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
		Throw New System.Exception("The method or operation is not implemented.")
	End Function

End Class

Public Class DesignElementBackgroundColourConverter
	Implements IMultiValueConverter

	Private Function IMultiValueConverter_Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert

		' Expects exactly a Boolean and a BooleanFormula; the formula is evaluated with two
		' Nothing arguments.
		If values.Count = 2 Then
			If TypeOf values(0) Is Boolean And TypeOf values(1) Is BooleanFormula Then
				' There are four outcomes. Flag and formula both true gives white at alpha 180 of
				' 255. Flag true and formula false gives navy at alpha 48. Flag false and formula
				' true gives opaque white. Both false gives blue at alpha 48.
				If CBool(values(0)) Then
					If CType(values(1), BooleanFormula).Value(Nothing, Nothing) Then
						Return New SolidColorBrush(Color.FromArgb(180, 255, 255, 255))
					Else
						Return New SolidColorBrush(Color.FromArgb(48, 0, 0, 128))
					End If
				Else
					If CType(values(1), BooleanFormula).Value(Nothing, Nothing) Then
						Return Brushes.White
					Else
						Return New SolidColorBrush(Color.FromArgb(48, 0, 0, 255))
					End If
				End If
			End If
		End If

		Return Nothing

	End Function


	Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
		Throw New NotImplementedException()
	End Function

End Class

Public Class RenderColourConverter
	Implements IValueConverter

	Private Function IValueConverter_Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert

		' Any exception during parsing, including an empty string failing Substring, is caught and
		' gives Nothing.
		If value IsNot Nothing And TypeOf value Is String Then
			Try
				Dim RGBValue = ""

				' A string starting with "#" is kept as it is when it has seven characters; any
				' other length drops the two characters after "#". So "#80FF0000" becomes
				' "#FF0000" and loses its alpha, while "#FFF" becomes "#F" and fails to parse.
				' Strings without "#", such as colour names, go to BrushConverter unchanged.
				If (value.Substring(0, 1) = "#") Then
					If (value.Length = 7) Then
						RGBValue = value
					Else
						RGBValue = "#" & value.Substring(3)
					End If
				Else
					RGBValue = value
				End If

				' BrushConverter accepts hex forms and named colours, and throws on text it cannot
				' parse.
				Dim brushConverter As New Media.BrushConverter()
				Dim brushObject = brushConverter.ConvertFrom(RGBValue)

				Return brushObject

			Catch ex As Exception
				Return Nothing
			End Try

		End If
		Return Nothing

	End Function


	Private Function IValueConverter_ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
		Throw New System.Exception("The method or operation is not implemented.")
	End Function

End Class


Public Class RenderTextAlignmentConverter
	Implements IValueConverter

	Private Function IValueConverter_Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert


		' Enum values outside the four listed map to Left; non-enum input gives Nothing.
		If value IsNot Nothing And TypeOf value Is TortenixCoreEnums.TextAlignmentEnum Then
			Select Case CType(value, TortenixCoreEnums.TextAlignmentEnum)
				Case TortenixCoreEnums.TextAlignmentEnum.Left
					Return TextAlignment.Left

				Case TortenixCoreEnums.TextAlignmentEnum.center
					Return TextAlignment.Center

				Case TortenixCoreEnums.TextAlignmentEnum.Right
					Return TextAlignment.Right

				Case TortenixCoreEnums.TextAlignmentEnum.Justify
					Return TextAlignment.Justify

				Case Else
					Return TextAlignment.Left

			End Select

		End If
		Return Nothing

	End Function

	Private Function IValueConverter_ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
		Throw New System.Exception("The method or operation is not implemented.")
	End Function

End Class

Public Class RenderTextDecorationConverter
	Implements IValueConverter

	Private Function IValueConverter_Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert


		If value IsNot Nothing And TypeOf value Is TextDecorationEnum Then
			' Only Underline and Strikethrough are mapped; any other TextDecorationEnum value
			' gives Nothing.
			Select Case CType(value, TextDecorationEnum)
				Case TextDecorationEnum.Underline
					Return TextDecorations.Underline

				Case TextDecorationEnum.Strikethrough
					Return TextDecorations.Strikethrough

			End Select

		End If
		Return Nothing

	End Function

	Private Function IValueConverter_ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
		Throw New System.Exception("The method or operation is not implemented.")
	End Function

End Class
