' Shared helpers for report design: text measuring, a rotated watermark, quoting, identifier-name
' checks, numeric type tests, and name lookups over a report design's structure. The three Find
' functions search the same structure in a fixed order. They check page header/footer (depending
' on design kind), then header and footer, then details. Last they walk a chain of nested bands
' that always follows only the first child band at each level. Each returns the first match or
' Nothing. Area and sub-area names are compared exactly, while display object names are compared
' case-insensitively through FindDisplayObjectInArea.
Imports System.Globalization
Imports System.Linq
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports Tortenix.CoreV4

Module ReportShared

	''' <summary>
	''' Ascending font sizes from 8 to 72, stored as Short to match the Fontsize parameter of
	''' GetTextSize.
	''' </summary>
	Friend FontSizeList() As Short = {8, 9, 10, 11, 12, 14, 16, 18, 20, 22, 24, 26, 28, 36, 48, 72}

	''' <summary>
	''' Measures the text with WPF FormattedText at the current culture, left-to-right, with normal
	''' stretch; the brush does not affect the size. Both dimensions go through Math.Round with
	''' default banker's rounding, so a width of 36.5 becomes 36 and 37.5 becomes 38.
	''' </summary>
	Friend Function GetTextSize(ByVal Text As String, ByVal FontFamilyName As String, ByVal Fontsize As Short, ByVal FontStyle As FontStyle, ByVal FontWeight As FontWeight) As Size
		Dim ff As New FontFamily(FontFamilyName)
		Dim tf As New Typeface(ff, FontStyle, FontWeight, FontStretches.Normal)
		Dim Formattedtext As New FormattedText(Text, CultureInfo.CurrentCulture, FlowDirection.LeftToRight, tf, Fontsize, Brushes.Black)
		Return New Size(Math.Round(Formattedtext.Width, 0), Math.Round(Formattedtext.Height))
	End Function

	''' <summary>
	''' Rotates 45 degrees clockwise about the block's top-left corner, since RenderTransformOrigin
	''' is left at its default. Red is drawn at ScRGB alpha 0.3 and then Opacity 0.25 is applied, so
	''' the text is very faint. The caller must place the returned block.
	''' </summary>
	Friend Function CreateWatermark(ByVal Message As String, ByVal Width As Double, ByVal Height As Double) As TextBlock
		Dim txtWatermark As New TextBlock
		txtWatermark.Text = Message
		Const Angle As Double = 45
		Dim rt As New RotateTransform(Angle)
		txtWatermark.RenderTransform = rt
		txtWatermark.FontSize = 144
		txtWatermark.Foreground = New SolidColorBrush(Color.FromScRgb(0.3F, 1.0F, 0.0F, 0.0F))
		txtWatermark.Opacity = 0.25
		txtWatermark.TextAlignment = TextAlignment.Center
		Return txtWatermark
	End Function

	''' <summary>
	''' Wraps the text in double quotes; any quotes already inside the text are left unchanged.
	''' </summary>
	Friend Function QuotedText(ByVal [Text] As String) As String
		Return """" + Text + """"
	End Function

	''' <summary>
	''' Stops at the first character that is not a letter, number or underscore and reports only
	''' that one error, with the description in both the message and the second argument. An empty
	''' Value contains no characters to reject, so it returns True. Char.IsLetter and Char.IsNumber
	''' accept non-Latin letters and digits.
	''' </summary>
	Friend Function ValidVariableName(ByVal VariableTypeDescription As String, ByVal Value As String) As Boolean
		For Each c In Value
			If Not Char.IsLetter(c) And Not Char.IsNumber(c) And c <> "_" Then
				ShowErrorMessage("Invalid " & VariableTypeDescription & " - Name may only contain letters, numbers and underscores", VariableTypeDescription)
				Return False
			End If
		Next
		Return True
	End Function

	''' <summary>
	''' Keeps only the characters ValidVariableName accepts, so the result always passes that check.
	''' For example "Net Sales %" becomes "NetSales". A value with no allowed characters yields an
	''' empty string.
	''' </summary>
	Friend Function MakeValidVariableName(ByVal Value As String) As String
		Dim retval As String = ""
		For Each c In Value
			If Char.IsLetter(c) Or Char.IsNumber(c) Or c = "_" Then retval = retval & c
		Next
		Return retval
	End Function

	''' <summary>
	''' Matches the lowercased full type name against a fixed list, so types outside it, such as
	''' unsigned integers and SByte, return False.
	''' </summary>
	Friend Function isNumericColumn(Column As DataColumn) As Boolean
		Select Case Column.DataType.ToString.ToLower
			Case "system.byte", "system.int16", "system.int32", "system.int64", "system.bigint", "system.double", "system.decimal", "system.single"
				Return True
		End Select
		Return False
	End Function

	''' <summary>
	''' Same list as isNumericColumn but takes a Type directly; the two lists must be kept in step.
	''' </summary>
	Friend Function isNumericDataType(DataType As Type) As Boolean
		Select Case DataType.ToString.ToLower
			Case "system.byte", "system.int16", "system.int32", "system.int64", "system.bigint", "system.double", "system.decimal", "system.single"
				Return True
		End Select
		Return False
	End Function

	''' <summary>
	''' Name comparisons here are exact and case-sensitive. For templates and reports, page header
	''' and page footer are checked before header and footer. Other design kinds skip the page
	''' areas.
	''' </summary>
	Friend Function FindArea(Design As InsightReportBase, AreaName As String) As AreaBase
		If Design.isTemplate Then
			If Design.asReportShared.PageHeader.Name = AreaName Then
				Return Design.asReportShared.PageHeader
			End If
			If Design.asReportShared.PageFooter.Name = AreaName Then
				Return Design.asReportShared.PageFooter
			End If
			If Design.Header.Name = AreaName Then
				Return Design.Header
			End If
			If Design.Footer.Name = AreaName Then
				Return Design.Footer
			End If
		ElseIf Design.isReport Then
			If Design.asReportShared.PageHeader.Name = AreaName Then
				Return Design.asReportShared.PageHeader
			End If
			If Design.asReportShared.PageFooter.Name = AreaName Then
				Return Design.asReportShared.PageFooter
			End If
			If Design.Header.Name = AreaName Then
				Return Design.Header
			End If
			If Design.Footer.Name = AreaName Then
				Return Design.Footer
			End If
		End If
		If Design.Header.Name = AreaName Then
			Return Design.Header
		End If
		If Design.Footer.Name = AreaName Then
			Return Design.Footer
		End If
		' Walks only the first child band at each level. Details are checked only at the innermost
		' band, the one with no child bands, and only its first Detail. Top-level Details are
		' searched only when there are no child bands.
		If Design.ChildBands.Count <> 0 Then
			Dim ObjectBand As Band = Design.ChildBands(0)
			Do While Not IsNothing(ObjectBand)
				If ObjectBand.Header.Name = AreaName Then
					Return ObjectBand.Header
				End If
				If ObjectBand.Footer.Name = AreaName Then
					Return ObjectBand.Footer
				End If
				If ObjectBand.ChildBands.Count <> 0 Then
					ObjectBand = ObjectBand.ChildBands(0)
				Else
					If ObjectBand.Details.Count <> 0 Then
						If ObjectBand.Details(0).Name = AreaName Then
							Return ObjectBand.Details(0)
						End If
					End If
					ObjectBand = Nothing
				End If
			Loop
		Else
			If Design.Details.Count <> 0 AndAlso Design.Details(0).Name = AreaName Then
				Return Design.Details(0)
			End If
		End If
		Return Nothing
	End Function

	''' <summary>
	''' Unlike FindArea, this searches every top-level Detail even when child bands exist. Inside
	''' bands, only the first Detail of the innermost band is searched.
	''' </summary>
	Friend Function FindSubArea(Design As InsightReportBase, SubAreaName As String) As SubArea
		If Design.isTemplate Then
			For Each sa As SubArea In Design.asReportShared.PageHeader.SubAreas
				If sa.Name = SubAreaName Then Return sa
			Next
			For Each sa As SubArea In Design.asReportShared.PageFooter.SubAreas
				If sa.Name = SubAreaName Then Return sa
			Next
			For Each sa As SubArea In Design.Header.SubAreas
				If sa.Name = SubAreaName Then Return sa
			Next
			For Each sa As SubArea In Design.Footer.SubAreas
				If sa.Name = SubAreaName Then Return sa
			Next
		ElseIf Design.isReport Then
			' When a report has a TemplateDesign, the template's areas are searched first, so a
			' template sub-area hides a same-named sub-area in the report itself.
			If Design.asReport.TemplateDesign Is Nothing Then
				For Each sa As SubArea In Design.asReportShared.PageHeader.SubAreas
					If sa.Name = SubAreaName Then Return sa
				Next
				For Each sa As SubArea In Design.asReportShared.PageFooter.SubAreas
					If sa.Name = SubAreaName Then Return sa
				Next
				For Each sa As SubArea In Design.Header.SubAreas
					If sa.Name = SubAreaName Then Return sa
				Next
				For Each sa As SubArea In Design.Footer.SubAreas
					If sa.Name = SubAreaName Then Return sa
				Next
			Else
				For Each sa As SubArea In Design.asReport.TemplateDesign.PageHeader.SubAreas
					If sa.Name = SubAreaName Then Return sa
				Next
				For Each sa As SubArea In Design.asReport.TemplateDesign.PageFooter.SubAreas
					If sa.Name = SubAreaName Then Return sa
				Next
				For Each sa As SubArea In Design.asReport.TemplateDesign.Header.SubAreas
					If sa.Name = SubAreaName Then Return sa
				Next
				For Each sa As SubArea In Design.asReport.TemplateDesign.Footer.SubAreas
					If sa.Name = SubAreaName Then Return sa
				Next
				For Each sa As SubArea In Design.asReportShared.PageHeader.SubAreas
					If sa.Name = SubAreaName Then Return sa
				Next
				For Each sa As SubArea In Design.asReportShared.PageFooter.SubAreas
					If sa.Name = SubAreaName Then Return sa
				Next
				For Each sa As SubArea In Design.Header.SubAreas
					If sa.Name = SubAreaName Then Return sa
				Next
				For Each sa As SubArea In Design.Footer.SubAreas
					If sa.Name = SubAreaName Then Return sa
				Next
			End If
		End If
		For Each sa As SubArea In Design.Header.SubAreas
			If sa.Name = SubAreaName Then Return sa
		Next
		For Each sa As SubArea In Design.Footer.SubAreas
			If sa.Name = SubAreaName Then Return sa
		Next
		For Each d As Detail In Design.Details
			For Each sa As SubArea In d.SubAreas
				If sa.Name = SubAreaName Then Return sa
			Next
		Next
		If Design.ChildBands.Count <> 0 Then
			Dim ObjectBand As Band = Design.ChildBands(0)
			Do While Not IsNothing(ObjectBand)
				For Each sa As SubArea In ObjectBand.Header.SubAreas
					If sa.Name = SubAreaName Then Return sa
				Next
				For Each sa As SubArea In ObjectBand.Footer.SubAreas
					If sa.Name = SubAreaName Then Return sa
				Next
				' Each band's header and footer are checked on the way down. The innermost band's
				' first Detail is checked last, and the loop then ends with or without a Detail.
				If ObjectBand.ChildBands.Count <> 0 Then
					ObjectBand = ObjectBand.ChildBands(0)
				Else
					If ObjectBand.Details.Count <> 0 Then
						For Each sa As SubArea In ObjectBand.Details(0).SubAreas
							If sa.Name = SubAreaName Then Return sa
						Next
						ObjectBand = Nothing
					Else
						ObjectBand = Nothing
					End If
				End If
			Loop
		Else
			Return Nothing
		End If
		Return Nothing
	End Function

	''' <summary>
	''' For reports, the PrimaryReport's page header and footer are searched first. The header,
	''' footer and first top-level Detail follow. Unlike FindArea, the band walk checks the first
	''' Detail at every level, not just the innermost one.
	''' </summary>
	Friend Function FindDisplayObject(Design As InsightReportBase, DisplayObjectName As String) As DisplayObject
		Dim FoundDisplayObject As DisplayObject

		If Design.isReport Then
			FoundDisplayObject = FindDisplayObjectInArea(Design.PrimaryReport.PageHeader, DisplayObjectName)
			If Not IsNothing(FoundDisplayObject) Then Return FoundDisplayObject
			FoundDisplayObject = FindDisplayObjectInArea(Design.PrimaryReport.PageFooter, DisplayObjectName)
			If Not IsNothing(FoundDisplayObject) Then Return FoundDisplayObject
		End If

		FoundDisplayObject = FindDisplayObjectInArea(Design.Header, DisplayObjectName)
		If Not IsNothing(FoundDisplayObject) Then Return FoundDisplayObject
		FoundDisplayObject = FindDisplayObjectInArea(Design.Footer, DisplayObjectName)
		If Not IsNothing(FoundDisplayObject) Then Return FoundDisplayObject
		If Design.Details.Count <> 0 Then
			FoundDisplayObject = FindDisplayObjectInArea(Design.Details(0), DisplayObjectName)
			If Not IsNothing(FoundDisplayObject) Then Return FoundDisplayObject
		End If
		If Design.ChildBands.Count <> 0 Then
			Dim ObjectBand As Band = Design.ChildBands(0)
			Do While Not IsNothing(ObjectBand)
				FoundDisplayObject = FindDisplayObjectInArea(ObjectBand.Header, DisplayObjectName)
				If Not IsNothing(FoundDisplayObject) Then Return FoundDisplayObject
				FoundDisplayObject = FindDisplayObjectInArea(ObjectBand.Footer, DisplayObjectName)
				If Not IsNothing(FoundDisplayObject) Then Return FoundDisplayObject
				If ObjectBand.Details.Count <> 0 Then
					FoundDisplayObject = FindDisplayObjectInArea(ObjectBand.Details(0), DisplayObjectName)
					If Not IsNothing(FoundDisplayObject) Then Return FoundDisplayObject
				End If
				If ObjectBand.ChildBands.Count <> 0 Then
					ObjectBand = ObjectBand.ChildBands(0)
				Else
					ObjectBand = Nothing
				End If
			Loop
		End If
		Return Nothing
	End Function

	''' <summary>
	''' Both names are lowercased with current-culture ToLower, so "Total" matches "TOTAL". Area
	''' must not be Nothing, because its SubAreas are read directly.
	''' </summary>
	Friend Function FindDisplayObjectInArea(Area As AreaBase, DisplayObjectName As String) As DisplayObject
		For Each sa In Area.SubAreas
			For Each dso In sa.DisplayObjects
				If dso.Name.ToLower = DisplayObjectName.ToLower Then Return dso
			Next
		Next
		Return Nothing
	End Function

End Module
