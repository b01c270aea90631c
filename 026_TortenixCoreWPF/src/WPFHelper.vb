Imports System.Reflection
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports Tortenix.Core.ViewModels

Public Class WPFHelper
	''' <summary>
	''' Creates a view by class name in this assembly's Tortenix.Core.WPF namespace with its
	''' parameterless constructor. An unknown name or a failing constructor yields Nothing.
	''' </summary>
	Public Shared Function GetViewInstance(ViewName As String) As Object
		Try
			Return System.Activator.CreateInstance(System.Reflection.Assembly.GetExecutingAssembly.GetType("Tortenix.Core.WPF." & ViewName))
		Catch ex As Exception
			Return Nothing
		End Try
	End Function
	''' <summary>
	''' Gets the immediate parent of a DependencyObject.
	''' </summary>
	''' <param name="obj">The object for which to get the parent.</param>
	Public Shared Function GetParent(obj As DependencyObject) As DependencyObject
		If obj Is Nothing Then Return Nothing
		' Content elements are not visuals, so VisualTreeHelper cannot take them. Their
		' content parent is tried, then their logical parent.
		Dim ce As ContentElement = TryCast(obj, ContentElement)
		If ce IsNot Nothing Then
			Dim parent As DependencyObject = ContentOperations.GetParent(ce)
			If parent IsNot Nothing Then Return parent
			Dim fce As FrameworkContentElement = TryCast(ce, FrameworkContentElement)
			Return If((fce IsNot Nothing), fce.Parent, Nothing)
		End If
		' For framework elements the logical parent wins. The visual parent is used only when
		' there is none.
		Dim fe As FrameworkElement = TryCast(obj, FrameworkElement)
		If fe IsNot Nothing Then
			Dim parent As DependencyObject = fe.Parent
			If parent IsNot Nothing Then Return parent
		End If
		Return VisualTreeHelper.GetParent(obj)
	End Function

	''' <summary>
	''' Walks the visual tree. Returns the first parent of type T or Nothing
	''' if the no ancestor is of type T.
	''' </summary>
	Public Shared Function FindAncestorOrSelf(Of T As DependencyObject)(obj As DependencyObject) As T
		' Tests obj itself first, then climbs through GetParent, so logical and content
		' parents are followed too.
		While obj IsNot Nothing
			Dim target As T = TryCast(obj, T)
			If target IsNot Nothing Then Return target
			obj = GetParent(obj)
		End While
		Return Nothing
	End Function

	''' <summary>
	''' Finds a child of the specified name that implements type T.
	''' </summary>
	Public Shared Function FindChild(Of T As DependencyObject)(parent As DependencyObject, childName As String) As T
		' Depth-first over visual children only, stopping at the first match. Elements not yet
		' in the visual tree are not found.
		If parent Is Nothing Then Return Nothing
		Dim foundChild As T = Nothing
		For i As Integer = 0 To VisualTreeHelper.GetChildrenCount(parent) - 1
			Dim child As DependencyObject = VisualTreeHelper.GetChild(parent, i)

			' If the child is the correct type, check to see if we have 
			' to also check the name, before returning the child.
			If TypeOf child Is T = False Then
				foundChild = FindChild(Of T)(child, childName)
				If foundChild IsNot Nothing Then Exit For
			ElseIf Not String.IsNullOrEmpty(childName) Then
				Dim childElement As FrameworkElement = TryCast(child, FrameworkElement)
				If childElement IsNot Nothing AndAlso childElement.Name = childName Then
					foundChild = CType(child, T)
					Exit For
				End If
				foundChild = FindChild(Of T)(child, childName)
				If foundChild IsNot Nothing Then Exit For
			Else
				' Return the child.
				foundChild = CType(child, T)
				Exit For
			End If
		Next
		Return foundChild
	End Function
	''' <summary>
	''' Finds a child  that implements type T.BY UID
	''' </summary>
	Public Shared Function FindChildByUID(Of T As DependencyObject)(parent As DependencyObject, UID As String) As T
		' Same search as FindChild, matching Uid instead of Name under the same rules.
		If parent Is Nothing Then Return Nothing
		Dim foundChild As T = Nothing
		For i As Integer = 0 To VisualTreeHelper.GetChildrenCount(parent) - 1
			Dim child As DependencyObject = VisualTreeHelper.GetChild(parent, i)

			' If the child is the correct type, check to see if we have 
			' to also check the UID, before returning the child.
			If TypeOf child Is T = False Then
				foundChild = FindChildByUID(Of T)(child, UID)
				If foundChild IsNot Nothing Then Exit For
			ElseIf Not String.IsNullOrEmpty(UID) Then
				Dim childElement As FrameworkElement = TryCast(child, FrameworkElement)
				If childElement IsNot Nothing AndAlso childElement.Uid = UID Then
					foundChild = CType(child, T)
					Exit For
				End If
				foundChild = FindChildByUID(Of T)(child, UID)
				If foundChild IsNot Nothing Then Exit For
			Else
				' Return the child.
				foundChild = CType(child, T)
				Exit For
			End If
		Next
		Return foundChild
	End Function

	Friend Shared Function GetTextSize(Text As String, FontFamilyName As String, Fontsize As Double, FontStyle As Tortenix.Core.ViewModels.TortenixCoreEnums.FontStyleEnum, FontWeight As Tortenix.Core.ViewModels.TortenixCoreEnums.FontWeightEnum) As Size
		' Enum values without a case here leave the structure's default value.
		Dim xFontStyle As FontStyle = Nothing
		Select Case FontStyle
			Case TortenixCoreEnums.FontStyleEnum.Italic
				xFontStyle = System.Windows.FontStyles.Italic
			Case TortenixCoreEnums.FontStyleEnum.Normal
				xFontStyle = System.Windows.FontStyles.Normal
			Case TortenixCoreEnums.FontStyleEnum.Oblique
				xFontStyle = System.Windows.FontStyles.Oblique
		End Select

		Dim xFontWeight As FontWeight = Nothing
		Select Case FontWeight
			Case TortenixCoreEnums.FontWeightEnum.Normal
				xFontWeight = System.Windows.FontWeights.Normal
			Case TortenixCoreEnums.FontWeightEnum.Bold
				xFontWeight = System.Windows.FontWeights.Bold
		End Select
		Return GetTextSize(Text, FontFamilyName, Fontsize, xFontStyle, xFontWeight)
	End Function
	Friend Shared Function GetTextSize(Text As String, FontFamilyName As String, Fontsize As Double, FontStyle As FontStyle, FontWeight As FontWeight) As Size
		Dim ff As New FontFamily(FontFamilyName)
		' Measured for the current culture, left to right, at 1 pixel per DIP.
		Dim ft As New FormattedText(Text, Globalization.CultureInfo.CurrentCulture,
									FlowDirection.LeftToRight,
									New Typeface(ff, FontStyle, FontWeight, FontStretches.Normal), Fontsize, Brushes.Black, 1)
		' Math.Round rounds halves to even, so a width of 12.5 gives 12 and 13.5 gives 14.
		Return New Size(Math.Round(ft.Width, 0), Math.Round(ft.Height))
	End Function
	''' <summary>
	''' Same as the Double overload, with the Short size widened to Double.
	''' </summary>
	Friend Shared Function GetTextSize(Text As String, FontFamilyName As String, Fontsize As Short, FontStyle As FontStyle, FontWeight As FontWeight) As Size
		Dim ff As New FontFamily(FontFamilyName)
		Dim ft As New FormattedText(Text, Globalization.CultureInfo.CurrentCulture,
									FlowDirection.LeftToRight,
									New Typeface(ff, FontStyle, FontWeight, FontStretches.Normal), Fontsize, Brushes.Black, 1)
		Return New Size(Math.Round(ft.Width, 0), Math.Round(ft.Height))
	End Function
End Class
