' Converts report, template and sub-report designs to and from an indented XML definition. On the
' writing side, each entry point opens an XmlWriter over memory, a string or a file and writes a
' Template or Report root element. SerializeReport then fills it recursively with attributes,
' images, field definitions, areas, bands, sub-areas and display objects, and finishes with a
' Formulas block gathered by reflection. On the reading side, ReadFromUndoList or
' OpenTemplateDesign positions an XmlReader on the root, and ReadReportAttributes and ReadXMLLevel
' walk the elements by depth, building objects onto the design as they go. Per-instance state
' links the steps: DefinitionXMLVersion, taken from the file, switches on upgrade rules for older
' layouts, and NextSubAreaID names every sub-area the reader has to generate.
Imports System
Imports System.IO
Imports System.Xml
Imports System.Collections.Generic
Imports System.Reflection
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel

''' <summary>
''' One instance carries the version and sub-area counter for one read, which is why a template is
''' loaded with its own instance further down.
''' </summary>
Public Class ReportSerialiser

	''' <summary>
	''' Chosen by each write entry point just before SerializeReport runs; when False the Images
	''' block is left out of the output.
	''' </summary>
	Private SerialiseImages As Boolean
	''' <summary>
	''' Version of the definition currently being read. The default of 1 makes a file without a
	''' version attribute take every upgrade branch (checks below 3, 5, 7 and 8).
	''' </summary>
	Private DefinitionXMLVersion As Int16 = 1
	''' <summary>
	''' Suffix for generated sub-area names, raised after each use; the first generated sub-area is
	''' "SubArea_1001", the next "SubArea_1002", and so on for the life of the instance.
	''' </summary>
	Private NextSubAreaID As Integer = 1001
	''' <summary>
	''' Written into every saved definition; since all upgrade checks test for versions below 8, a
	''' definition saved here is read back with none of them applied.
	''' </summary>
	Private Const CurDefinitionXMLVersion As Short = 8

	''' <summary>
	''' Writes the design into a MemoryStream and returns its bytes, always including images;
	''' FileName plays no part in the output.
	''' </summary>
	Public Function SerialiseCustomDefinition(ByVal FileName As String, ByVal InsightReportDesign As InsightReportBase) As Byte()

		SerialiseImages = True

		' All three writers share these settings, so every definition is indented with four
		' spaces.
		Dim w As XmlWriterSettings = New XmlWriterSettings
		w.Indent = True
		w.IndentChars = "    "


		Dim local_writer As XmlWriter
		Dim in_memory_stream As System.IO.Stream = New System.IO.MemoryStream
		local_writer = XmlWriter.Create(in_memory_stream, w)

		' The root name follows the runtime type: templates get Template, everything else Report;
		' the readers accept either name in any case.
		If TypeOf (InsightReportDesign) Is InsightReportTemplate Then
			local_writer.WriteStartElement("Template")
		Else
			local_writer.WriteStartElement("Report")
		End If
		' SerializeReport writes attributes onto this open root, so nothing may be written between
		' the start element and this call.
		SerializeReport(local_writer, InsightReportDesign)

		' WriteFullEndElement always emits a separate closing tag rather than a self-closing one.
		local_writer.WriteFullEndElement()
		local_writer.Flush()
		' ToArray is taken after Close so that all buffered output has reached the stream.
		local_writer.Close()

		' The cast is needed only because the stream variable is declared as Stream.
		Return DirectCast(in_memory_stream, MemoryStream).ToArray

	End Function


	''' <summary>
	''' Writes the design to FileName, or into a local StringWriter when FileName is empty; images
	''' are always included.
	''' </summary>
	Sub SaveDesign(ByVal FileName As String, ByVal InsightReportDesign As InsightReportBase)

		SerialiseImages = True

		Dim w As XmlWriterSettings = New XmlWriterSettings
		w.Indent = True
		w.IndentChars = "    "


		Dim local_writer As XmlWriter = Nothing
		Dim in_memory_stream As StringWriter = Nothing

		' Only the writer creation is guarded: access denial gets a specific message, any other
		' failure a generic one, and in both cases the method returns without writing anything.
		Try
			If FileName = "" Then
				in_memory_stream = New IO.StringWriter
				local_writer = XmlWriter.Create(in_memory_stream, w)
			Else
				local_writer = XmlWriter.Create(FileName, w)
			End If
		Catch ex As System.UnauthorizedAccessException
			BaseViewModel.DisplayErrorMessage("Save Design", "You do not have access to save the design in this location")
			Exit Sub
		Catch ex As Exception
			BaseViewModel.DisplayErrorMessage("Save Design", ex)
			Exit Sub
		End Try

		If TypeOf (InsightReportDesign) Is InsightReportTemplate Then
			local_writer.WriteStartElement("Template")
		Else

			local_writer.WriteStartElement("Report")
		End If
		' On a serialisation failure the writer is closed, releasing the file, and the exception
		' is passed on to the caller.
		Try
			SerializeReport(local_writer, InsightReportDesign)
		Catch
			local_writer.Close()
			Throw
		End Try


		local_writer.WriteEndElement()
		local_writer.Flush()
		local_writer.Close()

	End Sub


	''' <summary>
	''' Returns the definition as text. Over a StringWriter the XML declaration names utf-16, which
	''' ReadFromUndoList matches when it turns the string back into bytes.
	''' </summary>
	Friend Function SaveDesignAsString(ByVal InsightReportDesign As InsightReportBase, ByVal SerialiseImages As Boolean) As String

		' The parameter shadows the field, so Me is required; callers can leave out image bytes by
		' passing False.
		Me.SerialiseImages = SerialiseImages

		Dim w As XmlWriterSettings = New XmlWriterSettings
		w.Indent = True
		w.IndentChars = "    "


		Dim local_writer As XmlWriter
		Dim in_memory_stream As StringWriter = Nothing

		in_memory_stream = New StringWriter
		local_writer = XmlWriter.Create(in_memory_stream, w)

		If TypeOf (InsightReportDesign) Is InsightReportTemplate Then
			local_writer.WriteStartElement("Template")
		Else

			local_writer.WriteStartElement("Report")
		End If
		SerializeReport(local_writer, InsightReportDesign)

		local_writer.WriteEndElement()
		local_writer.Flush()
		local_writer.Close()

		Return in_memory_stream.ToString

	End Function


	''' <summary>
	''' Writes one design onto an element the caller has already opened: the root, or the SubReport
	''' element of a sub-report display object. Attributes are written first because an XmlWriter
	''' cannot add attributes once a child element has been started. Child elements follow in a
	''' fixed order: Publish, Images, field definitions, areas, Formulas and OrderBy.
	''' </summary>
	Private Sub SerializeReport(ByVal writer As XmlWriter, ByVal InsightReportDesign As InsightReportBase)

		' Only a top-level report or template carries its name and version; a sub-report's name is
		' stored on its display object instead.
		If InsightReportDesign.isReportOrTemplate Then
			writer.WriteAttributeString("Name", InsightReportDesign.Name)
			' Numbers and Booleans passed as attribute values go through VB's implicit conversion
			' to String, so 8 is written as "8" and True as "True", forms that CType turns back on
			' reading.
			writer.WriteAttributeString("DefinitionXMLVersion", CurDefinitionXMLVersion)
		End If

		writer.WriteAttributeString("TopMargin", InsightReportDesign.TopMargin)
		writer.WriteAttributeString("BottomMargin", InsightReportDesign.BottomMargin)
		writer.WriteAttributeString("LeftMargin", InsightReportDesign.LeftMargin)
		writer.WriteAttributeString("RightMargin", InsightReportDesign.RightMargin)
		writer.WriteAttributeString("Background", InsightReportDesign.Background.ToString)
		writer.WriteAttributeString("PageBorder", InsightReportDesign.PageBorder)
		If InsightReportDesign.PageBorderStroke IsNot Nothing Then
			writer.WriteAttributeString("PageBorderStroke", InsightReportDesign.PageBorderStroke.ToString)
		End If

		If InsightReportDesign.isReportOrTemplate Then
			writer.WriteAttributeString("PageSizeName", InsightReportDesign.asReportShared.PageSizeName)
			' Custom dimensions are written only for this exact size name; for any other page size
			' the reader leaves them untouched.
			If InsightReportDesign.asReportShared.PageSizeName = "PageSize_Custom" Then
				writer.WriteAttributeString("CustomPageWidth", InsightReportDesign.asReportShared.CustomPageWidth)
				writer.WriteAttributeString("CustomPageHeight", InsightReportDesign.asReportShared.CustomPageHeight)
			End If
			writer.WriteAttributeString("PageOrientation", InsightReportDesign.asReportShared.PageOrientation.ToString)

			writer.WriteAttributeString("Watermark", InsightReportDesign.asReportShared.Watermark)
			writer.WriteAttributeString("ReportLayoutType", InsightReportDesign.asReportShared.ReportLayoutType)
			writer.WriteAttributeString("VersionMajor", InsightReportDesign.asReportShared.VersionMajor)
			writer.WriteAttributeString("VersionMinor", InsightReportDesign.asReportShared.VersionMinor)
		End If
		writer.WriteAttributeString("DataMember", InsightReportDesign.DataMember)
		If InsightReportDesign.isReport Then
			writer.WriteAttributeString("Template", InsightReportDesign.asReport.Template)
			writer.WriteAttributeString("SectionPerRecord", InsightReportDesign.asReport.SectionPerRecord.ToString)
			writer.WriteAttributeString("SectionBandColumn", InsightReportDesign.asReport.SectionBandColumn)
			writer.WriteAttributeString("SectionBandDescriptionColumn", InsightReportDesign.asReport.SectionBandDescriptionColumn)
			writer.WriteAttributeString("IncludeReportName", InsightReportDesign.asReport.IncludeReportName)
			' Publish is the first child element, so every report-level attribute must be written
			' above it.
			writer.WriteStartElement("Publish")
			writer.WriteAttributeString("PublishContactIDColumn", InsightReportDesign.asReport.PublishContactIDColumn)
			writer.WriteAttributeString("PublishEmailColumn", InsightReportDesign.asReport.PublishEmailColumn)
			writer.WriteAttributeString("PublishSMSColumn", InsightReportDesign.asReport.PublishSMSColumn)
			writer.WriteAttributeString("PublishDocumentContactType", InsightReportDesign.asReport.PublishDocumentContactType)
			writer.WriteAttributeString("PublishDocumentKey", InsightReportDesign.asReport.PublishDocumentKey)
			writer.WriteEndElement()
		End If

		' Images belong to the top-level design only; sub-reports never write an Images block.
		If SerialiseImages AndAlso InsightReportDesign.isReportOrTemplate Then
			If InsightReportDesign.asReportShared.AvailableImages.Count <> 0 Then
				writer.WriteStartElement("Images")
				For Each key As String In InsightReportDesign.asReportShared.AvailableImages.Keys
					' Images that came in through a template are skipped, so they stay in the
					' template file; ReadImages flags them again when a template is loaded under a
					' report.
					If InsightReportDesign.asReportShared.AvailableImages(key).ImageFromTemplate = False Then
						writer.WriteStartElement("Image")
						writer.WriteAttributeString("Key", key)
						writer.WriteAttributeString("ImageName", InsightReportDesign.asReportShared.AvailableImages(key).ImageName)
						writer.WriteAttributeString("Imagetype", InsightReportDesign.asReportShared.AvailableImages(key).ImageType.ToString)
						' Bytes are written as comma-separated decimals: the loop appends every
						' byte but the last with a trailing comma, then the last alone, so {66,
						' 77, 0} becomes "66,77,0", which ReadImages splits on commas.
						If Not InsightReportDesign.asReportShared.AvailableImages(key).ImageArray Is Nothing Then
							Dim ImageString As New System.Text.StringBuilder
							For Ptr As Integer = 0 To InsightReportDesign.asReportShared.AvailableImages(key).ImageArray.Length - 2
								ImageString.Append(InsightReportDesign.asReportShared.AvailableImages(key).ImageArray(Ptr))
								ImageString.Append(",")
							Next
							ImageString.Append(InsightReportDesign.asReportShared.AvailableImages(key).ImageArray(InsightReportDesign.asReportShared.AvailableImages(key).ImageArray.Length - 1))
							writer.WriteAttributeString("ImageBinary", ImageString.ToString)
						End If
						writer.WriteEndElement()
					End If
				Next
				writer.WriteEndElement()
			End If


		End If

		If InsightReportDesign.isSubReport Then
			writer.WriteAttributeString("LinkFilter", InsightReportDesign.asSubReport.LinkFilter)
		End If

		' Local field definitions exist only on reports; each entry writes its name, type and
		' value.
		If InsightReportDesign.isReport AndAlso InsightReportDesign.asReport.LocalFieldDefinitions.Count <> 0 Then
			writer.WriteStartElement("LocalFieldDefinitions")
			For Each key As String In InsightReportDesign.asReport.LocalFieldDefinitions.Keys
				writer.WriteStartElement("LocalFieldDefinition")
				writer.WriteAttributeString("Name", key)
				writer.WriteAttributeString("DataType", InsightReportDesign.asReport.LocalFieldDefinitions.Item(key).DataType.ToString)
				writer.WriteAttributeString("DataValue", InsightReportDesign.asReport.LocalFieldDefinitions.Item(key).DataValue.ToString)
				writer.WriteEndElement()
			Next
			writer.WriteEndElement()
		End If


		' Only names and types are written here; the formula text of each definition is written
		' later, in the Formulas block.
		If InsightReportDesign.FormulaFieldDefinitions.Count <> 0 Then
			writer.WriteStartElement("FormulaFieldDefinitions")
			For Each key As String In InsightReportDesign.FormulaFieldDefinitions.Keys
				writer.WriteStartElement("FormulaFieldDefinition")
				writer.WriteAttributeString("Name", key)
				writer.WriteAttributeString("DataType", InsightReportDesign.FormulaFieldDefinitions.Item(key).DataType.ToString)
				writer.WriteEndElement()
			Next
			writer.WriteEndElement()
		End If

		' Areas follow the order PageHeader, Header, Detail, Band, Footer, PageFooter, and the
		' page areas are written for reports and templates only.
		If InsightReportDesign.isReportOrTemplate Then
			SerializeAreaBase(writer, "PageHeader", InsightReportDesign.asReportShared.PageHeader)
		End If

		SerializeAreaBase(writer, "Header", InsightReportDesign.Header)

		' Only the first Detail and the first child band are written; deeper bands are reached
		' through each band's own first child band.
		If InsightReportDesign.Details.Count <> 0 Then
			SerializeAreaBase(writer, "Detail", InsightReportDesign.Details(0))
		End If

		If InsightReportDesign.ChildBands.Count <> 0 Then
			SerializeBand(writer, "Band", InsightReportDesign.ChildBands(0))
		End If

		SerializeAreaBase(writer, "Footer", InsightReportDesign.Footer)

		If InsightReportDesign.isReportOrTemplate Then
			SerializeAreaBase(writer, "PageFooter", InsightReportDesign.asReportShared.PageFooter)
		End If

		' Formulas come after every area, so the elements they name have already been built by the
		' time the reader reaches them.
		SerializeReportFormula(writer, InsightReportDesign)

		If InsightReportDesign.OrderBy.Count <> 0 Then
			writer.WriteStartElement("OrderBy")
			For Each TableColumnPair As TableColumnPair In InsightReportDesign.OrderBy
				writer.WriteStartElement("OrderByColumn")
				' A non-empty table name yields "Table.Column", for example "Orders.Date";
				' ReadOrderByAttributes splits this again at the first dot.
				If TableColumnPair.TableName <> "" Then
					writer.WriteAttributeString("DataColumn", TableColumnPair.TableName & "." & TableColumnPair.ColumnName)
				Else
					writer.WriteAttributeString("DataColumn", TableColumnPair.ColumnName)
				End If
				writer.WriteEndElement()
			Next
			writer.WriteEndElement()
		End If


	End Sub

	''' <summary>
	''' Writes a band as an element named PropertyName, then its header, first detail, first child
	''' band (recursively, giving nested Band elements) and footer, in the same order
	''' SerializeReport uses.
	''' </summary>
	Private Sub SerializeBand(ByVal Writer As XmlWriter, ByVal PropertyName As String, ByVal Band As Band)

		Writer.WriteStartElement(PropertyName)

		Writer.WriteAttributeString("Name", Band.Name)
		Writer.WriteAttributeString("BandDataColumn", Band.BandDataColumn)
		Writer.WriteAttributeString("NewPage", Band.NewPage)
		Writer.WriteAttributeString("KeepTogether", Band.KeepTogether)


		' GroupBy and OrderBy are written through ToString. The reader accepts the text "formula"
		' or a Boolean for GroupBy, but only a Boolean for OrderBy.
		Writer.WriteAttributeString("GroupBy", Band.GroupBy.ToString)


		Writer.WriteAttributeString("OrderBy", Band.OrderBy.ToString)


		SerializeAreaBase(Writer, "Header", Band.Header)

		If Band.Details.Count <> 0 Then
			SerializeAreaBase(Writer, "Detail", Band.Details(0))
		End If

		If Band.ChildBands.Count <> 0 Then
			SerializeBand(Writer, "Band", Band.ChildBands(0))
		End If
		SerializeAreaBase(Writer, "Footer", Band.Footer)

		Writer.WriteEndElement()

	End Sub

	''' <summary>
	''' Writes an area element with its flags and sub-areas. The type-specific attribute names are
	''' lower case, which does not matter because the reader lower-cases every attribute name. No
	''' area height is written; sizes come from the sub-areas, and the reader uses an area height
	''' only for definitions below version 3.
	''' </summary>
	Private Sub SerializeAreaBase(ByVal Writer As XmlWriter, ByVal PropertyName As String, ByVal AreaBase As AreaBase)

		Writer.WriteStartElement(PropertyName)

		Writer.WriteAttributeString("Visible", AreaBase.Visible.ToString)

		Writer.WriteAttributeString("HeightCanGrow", AreaBase.HeightCanGrow)
		Writer.WriteAttributeString("keeptogether", AreaBase.KeepTogether)
		' Each type test stands alone, so an area picks up every attribute whose type it matches.
		If TypeOf AreaBase Is Detail Then
			Writer.WriteAttributeString("detailwidth", DirectCast(AreaBase, Detail).DetailWidth)
		End If
		If TypeOf AreaBase Is Footer Then
			Writer.WriteAttributeString("bottomofpage", DirectCast(AreaBase, Footer).BottomOfPage)
		End If
		If TypeOf AreaBase Is Header Then
			Writer.WriteAttributeString("repeatonpagebreak", DirectCast(AreaBase, Header).RepeatOnPageBreak)
		End If

		For Each SubArea As SubArea In AreaBase.SubAreas
			SerializeSubArea(Writer, SubArea)
		Next

		Writer.WriteEndElement()


	End Sub

	''' <summary>
	''' Writes one sub-area's own attributes, then its display objects as child elements.
	''' </summary>
	Private Sub SerializeSubArea(ByVal Writer As XmlWriter, ByVal SubArea As SubArea)

		Writer.WriteStartElement("SubArea")

		Writer.WriteAttributeString("Name", SubArea.Name)
		Writer.WriteAttributeString("Visible", SubArea.Visible.ToString)

		Writer.WriteAttributeString("HeightCanGrow", SubArea.HeightCanGrow)
		Writer.WriteAttributeString("KeepTogether", SubArea.KeepTogether)
		Writer.WriteAttributeString("Height", SubArea.Height)
		Writer.WriteAttributeString("NewPage", SubArea.NewPage.ToString)

		SerialiseDisplayObjects(Writer, SubArea.DisplayObjects)

		Writer.WriteEndElement()


	End Sub

	''' <summary>
	''' Writes each display object as a DisplayObject element. Its DisplayObjectType attribute is
	''' what the reader uses to choose the class to build. Sub-reports write only position and
	''' visibility, then a SubReport child holding the whole nested design. Every other listed type
	''' writes colours and opacity, then a type-specific child element.
	''' </summary>
	Private Sub SerialiseDisplayObjects(ByVal Writer As XmlWriter, ByVal DisplayObjects As ObservableCollection(Of DisplayObject))

		For Each DisplayObject As Tortenix.ViewModels.DisplayObject In DisplayObjects

			Writer.WriteStartElement("DisplayObject")

			Writer.WriteAttributeString("Name", DisplayObject.Name)

			Writer.WriteAttributeString("Width", DisplayObject.Width)
			Writer.WriteAttributeString("Height", DisplayObject.Height)
			' HorizontalAlignment is written without ToString, which puts out its numeric value;
			' the reader matches exactly "0", "1" and "2".
			Writer.WriteAttributeString("HorizontalAlignment", DisplayObject.HorizontalAlignment)
			Writer.WriteAttributeString("HorizOffset", DisplayObject.HorizOffset)
			Writer.WriteAttributeString("VertOffset", DisplayObject.VertOffset)

			If DisplayObject.DisplayObjectType = DisplayObjectTypeEnum.SubReport Then
				Writer.WriteAttributeString("Visible", DisplayObject.Visible.ToString)
				Writer.WriteAttributeString("DisplayObjectType", "SubReport")
				Writer.WriteStartElement("SubReport")
				' The recursion gives the nested design its own attributes, areas and Formulas
				' block inside the SubReport element.
				SerializeReport(Writer, DirectCast(DisplayObject, SubReport).InsightSubReport)
				Writer.WriteEndElement()
			Else

				' Colours are written only when set; the reader then falls back to Transparent and
				' Black.
				If DisplayObject.Background IsNot Nothing Then
					Writer.WriteAttributeString("Background", DisplayObject.Background.ToString)
				End If

				If DisplayObject.Foreground IsNot Nothing Then
					Writer.WriteAttributeString("Foreground", DisplayObject.Foreground.ToString)
				End If

				Writer.WriteAttributeString("Opacity", DisplayObject.Opacity)
				Select Case DisplayObject.DisplayObjectType
					Case DisplayObjectTypeEnum.DataField
						Writer.WriteAttributeString("DisplayObjectType", "DataField")
						SerializeDataField(Writer, DirectCast(DisplayObject, DataField))

					Case DisplayObjectTypeEnum.LocalField
						Writer.WriteAttributeString("DisplayObjectType", "LocalField")
						SerializeLocalField(Writer, DirectCast(DisplayObject, LocalField))

					Case DisplayObjectTypeEnum.FormulaField
						Writer.WriteAttributeString("DisplayObjectType", "FormulaField")
						SerializeFormulaField(Writer, DirectCast(DisplayObject, FormulaField))

					Case DisplayObjectTypeEnum.TextField
						Writer.WriteAttributeString("DisplayObjectType", "TextField")
						SerializeTextField(Writer, DirectCast(DisplayObject, TextField))

					Case DisplayObjectTypeEnum.SpecialField
						Writer.WriteAttributeString("DisplayObjectType", "SpecialField")
						SerializeSpecialField(Writer, DirectCast(DisplayObject, SpecialField))

					Case DisplayObjectTypeEnum.SummaryField
						Writer.WriteAttributeString("DisplayObjectType", "SummaryField")
						SerializeSummaryField(Writer, DirectCast(DisplayObject, SummaryField))

					Case DisplayObjectTypeEnum.Shape
						Writer.WriteAttributeString("DisplayObjectType", "Shape")
						SerializeShape(Writer, DirectCast(DisplayObject, BasicShape))

					Case DisplayObjectTypeEnum.Image
						Writer.WriteAttributeString("DisplayObjectType", "Image")
						SerializeImage(Writer, DirectCast(DisplayObject, ImageDisplay))
				End Select
			End If

			Writer.WriteEndElement()

		Next


	End Sub

	''' <summary>
	''' Each field writer opens a child element named after its type, adds the shared BaseField
	''' attributes, then its own. The matching reader steps into this child with Reader.Read.
	''' </summary>
	Private Sub SerializeDataField(ByVal Writer As XmlWriter, ByVal FieldData As DataField)

		Writer.WriteStartElement("DataField")

		SerializeBaseField(Writer, FieldData)

		Writer.WriteAttributeString("DataColumn", FieldData.DataColumn)

		Writer.WriteEndElement()


	End Sub
	Private Sub SerializeLocalField(ByVal Writer As XmlWriter, ByVal LocalField As LocalField)

		Writer.WriteStartElement("LocalField")

		SerializeBaseField(Writer, LocalField)

		Writer.WriteAttributeString("LocalFieldName", LocalField.LocalFieldName)

		Writer.WriteEndElement()


	End Sub


	Private Sub SerializeFormulaField(ByVal Writer As XmlWriter, ByVal FormulaField As FormulaField)

		Writer.WriteStartElement("FormulaField")

		SerializeBaseField(Writer, FormulaField)
		Writer.WriteAttributeString("FormulaName", FormulaField.FormulaName)

		Writer.WriteEndElement()


	End Sub

	Private Sub SerializeTextField(ByVal Writer As XmlWriter, ByVal TextField As TextField)

		Writer.WriteStartElement("TextField")

		SerializeBaseField(Writer, TextField)
		Writer.WriteAttributeString("LinkedDetailField", TextField.LinkedDetailField)
		Writer.WriteAttributeString("DataValue", TextField.DataValue)
		Writer.WriteAttributeString("EmbeddedDataFields", TextField.EmbeddedDataFields)

		Writer.WriteEndElement()


	End Sub

	''' <summary>
	''' The type is written before the shared attributes; the reader does not depend on attribute
	''' order here.
	''' </summary>
	Private Sub SerializeSpecialField(ByVal Writer As XmlWriter, ByVal SpecialField As SpecialField)

		Writer.WriteStartElement("SpecialField")

		Writer.WriteAttributeString("SpecialFieldType", SpecialField.SpecialFieldType.ToString)

		SerializeBaseField(Writer, SpecialField)
		Writer.WriteEndElement()


	End Sub

	Private Sub SerializeSummaryField(ByVal Writer As XmlWriter, ByVal SummaryField As SummaryField)

		Writer.WriteStartElement("SummaryField")

		SerializeBaseField(Writer, SummaryField)

		Writer.WriteAttributeString("FieldSummaryType", SummaryField.FieldSummaryType.ToString)
		Writer.WriteAttributeString("DetailFieldName", SummaryField.DetailFieldName)
		Writer.WriteAttributeString("BandName", SummaryField.BandName)

		Writer.WriteEndElement()


	End Sub

	''' <summary>
	''' Only lines and rectangles add shape-specific attributes; the bottom sub-area and offset are
	''' written for every shape.
	''' </summary>
	Private Sub SerializeShape(ByVal Writer As XmlWriter, ByVal Shape As BasicShape)

		Writer.WriteStartElement("Shape")

		Writer.WriteAttributeString("ShapeType", Shape.ShapeType.ToString)
		Select Case Shape.ShapeType
			Case ShapeTypeEnum.Line
				Writer.WriteAttributeString("LineShapeType", DirectCast(Shape, LineShape).LineShapeType.ToString)
			Case ShapeTypeEnum.Rectangle
				Writer.WriteAttributeString("RadiusX", DirectCast(Shape, RectangleShape).RadiusX.ToString)
				Writer.WriteAttributeString("RadiusY", DirectCast(Shape, RectangleShape).RadiusY.ToString)
		End Select

		Writer.WriteAttributeString("BottomSubArea", Shape.BottomSubArea)
		Writer.WriteAttributeString("BottomVertOffset", Shape.BottomVertOffset)

		Writer.WriteEndElement()


	End Sub

	''' <summary>
	''' Only the key is stored on the display object; the bytes live once in the Images block under
	''' that key.
	''' </summary>
	Private Sub SerializeImage(ByVal Writer As XmlWriter, ByVal Image As ImageDisplay)

		Writer.WriteStartElement("Image")
		Writer.WriteAttributeString("ImageKey", Image.ImageKey)
		Writer.WriteEndElement()


	End Sub

	''' <summary>
	''' Adds the attributes shared by all field types to the element already open; BorderStroke is
	''' left out when Nothing, so the field keeps its default on reading.
	''' </summary>
	Private Sub SerializeBaseField(ByVal Writer As XmlWriter, ByVal BaseField As BaseField)

		Writer.WriteAttributeString("FontFamilyName", BaseField.FontFamilyName)
		Writer.WriteAttributeString("FontSize", BaseField.FontSize)
		Writer.WriteAttributeString("FontStyle", BaseField.FontStyle.ToString)
		Writer.WriteAttributeString("FontWeight", BaseField.FontWeight.ToString)
		Writer.WriteAttributeString("TopBorder", BaseField.TopBorder)
		Writer.WriteAttributeString("BottomBorder", BaseField.BottomBorder)
		Writer.WriteAttributeString("LeftBorder", BaseField.LeftBorder)
		Writer.WriteAttributeString("RightBorder", BaseField.RightBorder)
		Writer.WriteAttributeString("TextAlignment", BaseField.TextAlignment)
		Writer.WriteAttributeString("Format", BaseField.Format)
		Writer.WriteAttributeString("BorderStrokeThickness", BaseField.BorderStrokeThickness)
		If Not BaseField.BorderStroke Is Nothing Then
			Writer.WriteAttributeString("BorderStroke", BaseField.BorderStroke.ToString)
		End If
		Writer.WriteAttributeString("WidthCanGrow", BaseField.WidthCanGrow)
		Writer.WriteAttributeString("HeightCanGrow", BaseField.HeightCanGrow)
		Writer.WriteAttributeString("DataType", BaseField.DataType.ToString)
		Writer.WriteAttributeString("MultiLine", BaseField.MultiLine)
		Writer.WriteAttributeString("TextDecoration", BaseField.TextDecoration)
		Writer.WriteAttributeString("IsRTF", BaseField.isRTF)
		Writer.WriteAttributeString("IsXML", BaseField.isXML)
		Writer.WriteAttributeString("EvaluateDuring", BaseField.EvaluateDuring)
		Writer.WriteAttributeString("Angle", BaseField.Angle)
		Writer.WriteAttributeString("Visible", BaseField.Visible.ToString)
		Writer.WriteAttributeString("HideIfDuplicated", BaseField.HideIfDuplicated.ToString)

	End Sub

	''' <summary>
	''' The Formulas element is always written, even when empty. Named formula fields come first,
	''' keyed by name and without a PropertyName, which is how ReadFormula recognises them. Property
	''' formulas follow, walking areas in the same order SerializeReport uses.
	''' </summary>
	Private Sub SerializeReportFormula(ByVal Writer As XmlWriter, ByVal InsightReportDesign As InsightReportBase)

		Writer.WriteStartElement("Formulas")

		If InsightReportDesign.FormulaFieldDefinitions.Count <> 0 Then
			For Each key As String In InsightReportDesign.FormulaFieldDefinitions.Keys
				Writer.WriteStartElement("Formula")
				Writer.WriteAttributeString("ReportElementName", key)
				' CDATA keeps the formula text verbatim; ReadFormula takes it from the next node
				' with Reader.Read.
				Writer.WriteCData(InsightReportDesign.FormulaFieldDefinitions(key).Formula)
				Writer.WriteEndElement()
			Next
		End If

		If InsightReportDesign.isReportOrTemplate Then
			SerializeAreaBaseFormula(Writer, InsightReportDesign.asReportShared.PageHeader)
		End If

		SerializeAreaBaseFormula(Writer, InsightReportDesign.Header)

		If InsightReportDesign.Details.Count <> 0 Then
			SerializeAreaBaseFormula(Writer, InsightReportDesign.Details(0))
		End If
		If InsightReportDesign.ChildBands.Count <> 0 Then
			SerializeBandFormula(Writer, InsightReportDesign.ChildBands(0))
		End If
		SerializeAreaBaseFormula(Writer, InsightReportDesign.Footer)

		If InsightReportDesign.isReportOrTemplate Then
			SerializeAreaBaseFormula(Writer, InsightReportDesign.asReportShared.PageFooter)
		End If


		Writer.WriteEndElement()

	End Sub

	''' <summary>
	''' Mirrors SerializeBand's order so that every area reached by the layout output is also
	''' reached here.
	''' </summary>
	Private Sub SerializeBandFormula(ByVal Writer As XmlWriter, ByVal Band As Tortenix.ViewModels.Band)

		SerializeAreaBaseFormula(Writer, Band.Header)
		If Band.Details.Count <> 0 Then
			SerializeAreaBaseFormula(Writer, Band.Details(0))
		End If
		If Band.ChildBands.Count <> 0 Then
			SerializeBandFormula(Writer, Band.ChildBands(0))
		End If
		SerializeAreaBaseFormula(Writer, Band.Footer)

	End Sub
	''' <summary>
	''' Uses reflection over the public properties of the AreaBase type. A property qualifies only
	''' when its declared type's immediate base is BaseFormula, so a property typed as BaseFormula
	''' itself is passed over. Only formulas with non-empty text are written; after the area's own
	''' properties, each of its sub-areas is walked.
	''' </summary>
	Private Sub SerializeAreaBaseFormula(ByVal Writer As XmlWriter, ByVal AreaBase As AreaBase)

		Dim my_info As PropertyInfo() = GetType(AreaBase).GetProperties()
		For Ptr As Integer = 0 To my_info.Length - 1
			Dim pi As PropertyInfo = my_info(Ptr)
			Dim Ret As Type = pi.PropertyType

			If pi.PropertyType.BaseType Is GetType(BaseFormula) Then
				Dim Formula As BaseFormula = CType(GetType(AreaBase).GetProperty(pi.Name).GetValue(AreaBase), BaseFormula)
				If Formula.FormulaText <> "" Then
					SerializeFormula(Writer, Formula)

				End If
			End If

		Next

		For Each SubArea As SubArea In AreaBase.SubAreas
			SerializeSubFormula(Writer, SubArea)
		Next

	End Sub

	Private Sub SerializeSubFormula(ByVal Writer As XmlWriter, ByVal SubArea As SubArea)


		' Same reflection pass as for areas, run over the SubArea type, followed by the display
		' objects the sub-area holds.
		Dim my_info As PropertyInfo() = GetType(SubArea).GetProperties()
		For Ptr As Integer = 0 To my_info.Length - 1
			Dim pi As PropertyInfo = my_info(Ptr)
			Dim Ret As Type = pi.PropertyType

			If pi.PropertyType.BaseType Is GetType(BaseFormula) Then
				Dim Formula As BaseFormula = CType(GetType(SubArea).GetProperty(pi.Name).GetValue(SubArea), BaseFormula)
				If Formula.FormulaText <> "" Then
					SerializeFormula(Writer, Formula)

				End If
			End If

		Next

		SerialiseDisplayObjectsFormula(Writer, SubArea.DisplayObjects)


	End Sub
	''' <summary>
	''' Walks the properties declared on the DisplayObject type for each object. The contents of a
	''' sub-report are not walked here, because its own SerializeReport call writes them into its
	''' own Formulas block.
	''' </summary>
	Private Sub SerialiseDisplayObjectsFormula(ByVal Writer As XmlWriter, ByVal DisplayObjects As ObservableCollection(Of DisplayObject))

		For Each DisplayObject As Tortenix.ViewModels.DisplayObject In DisplayObjects
			Dim my_info As PropertyInfo() = GetType(DisplayObject).GetProperties()
			For Ptr As Integer = 0 To my_info.Length - 1
				Dim pi As PropertyInfo = my_info(Ptr)
				Dim Ret As Type = pi.PropertyType

				If pi.PropertyType.BaseType Is GetType(BaseFormula) Then
					Dim Formula As BaseFormula = CType(GetType(DisplayObject).GetProperty(pi.Name).GetValue(DisplayObject), BaseFormula)
					If Formula.FormulaText <> "" Then
						SerializeFormula(Writer, Formula)
					End If
				End If

			Next

		Next

	End Sub

	''' <summary>
	''' Writes a Formula element that identifies its target by element name, property name and
	''' runtime type name. ReadFormula uses the type name to decide where to search.
	''' </summary>
	Private Sub SerializeFormula(ByVal Writer As XmlWriter, ByVal Formula As BaseFormula)

		Writer.WriteStartElement("Formula")
		Writer.WriteAttributeString("ReportElementName", Formula.ReportElement.Name)
		Writer.WriteAttributeString("PropertyName", Formula.PropertyName)
		' This is the full type name, the same form ReadFormula compares against with
		' GetType(...).ToString.
		Writer.WriteAttributeString("ReportElementType", Formula.ReportElement.GetType.ToString)

		' A default value is stored only for Boolean formulas; other formulas are read back with
		' no default.
		If Formula.DataType Is GetType(Boolean) Then
			Writer.WriteAttributeString("Default", Formula.DefaultValue.ToString)
		End If

		Writer.WriteCData(Formula.FormulaText)
		Writer.WriteEndElement()

	End Sub

	''' <summary>
	''' Rebuilds a design from text made by SaveDesignAsString. The root must be named report or
	''' template in any case, otherwise an exception is thrown. The design must be a report or
	''' template, because it is cast to InsightReportShared.
	''' </summary>
	Friend Sub ReadFromUndoList(ByVal InsightReportDesign As InsightReportBase, ByVal ReportDefinition As String)


		' Encoding.Unicode produces UTF-16 bytes, agreeing with the utf-16 declaration that an
		' XmlWriter over a StringWriter writes.
		Dim mem_stream As System.IO.Stream = New System.IO.MemoryStream(System.Text.Encoding.Unicode.GetBytes(ReportDefinition))
		Dim w As XmlReaderSettings = New XmlReaderSettings()
		' Fragment conformance, with whitespace and comments skipped, lets MoveToContent step past
		' the declaration straight onto the root element.
		w.ConformanceLevel = ConformanceLevel.Fragment
		w.IgnoreWhitespace = True
		w.IgnoreComments = True

		Dim r As XmlReader = XmlReader.Create(mem_stream, w)
		r.MoveToContent()

		If r.Name.ToLower = "report" Or r.Name.ToLower = "template" Then
			ReadReportAttributes(r, DirectCast(InsightReportDesign, InsightReportShared))
			ReadXMLLevel(r.Depth, r, Nothing, InsightReportDesign)
		Else
			Throw New Exception("The Stream does not contain a report definition")
		End If

	End Sub

	''' <summary>
	''' Reads the root's attributes by lower-cased name, ignoring unknown ones. A malformed number
	''' or Boolean makes CType throw out of this loop, which is not guarded. The child elements are
	''' then read, and afterwards each of the four main areas is given a hidden placeholder sub-area
	''' if it ended up empty.
	''' </summary>
	Friend Sub ReadReportAttributes(ByVal Reader As XmlReader, ByVal InsightReportDesign As InsightReportShared)


		While Reader.MoveToNextAttribute()

			Select Case Reader.Name.ToLower
				Case "name"
					InsightReportDesign.Name = Reader.Value
				Case "definitionxmlversion"
					' Kept on the design and on this instance; the instance copy drives every
					' version check made for the rest of the read.
					InsightReportDesign.asReportShared.DefinitionXMLVersion = CType(Reader.Value, Int16)
					DefinitionXMLVersion = CType(Reader.Value, Int16)
				Case "pagesizename"
					InsightReportDesign.PageSizeName = Reader.Value
				Case "custompagewidth"
					InsightReportDesign.CustomPageWidth = CType(Reader.Value, Integer)
				Case "custompageheight"
					InsightReportDesign.CustomPageHeight = CType(Reader.Value, Integer)
				Case "topmargin"
					InsightReportDesign.TopMargin = CType(Reader.Value, Int16)
				Case "bottommargin"
					InsightReportDesign.BottomMargin = CType(Reader.Value, Int16)
				Case "leftmargin"
					InsightReportDesign.LeftMargin = CType(Reader.Value, Int16)
				Case "rightmargin"
					InsightReportDesign.RightMargin = CType(Reader.Value, Int16)
				Case "background"
					InsightReportDesign.Background = Reader.Value

				Case "sql"
					InsightReportDesign.asReport.SQL = Reader.Value
				Case "datamember"
					InsightReportDesign.DataMember = Reader.Value

				Case "pageorientation"
					' Any value other than exactly "Portrait" gives Landscape, so "portrait" in
					' lower case is also read as Landscape.
					If Reader.Value = "Portrait" Then
						InsightReportDesign.PageOrientation = TortenixCoreEnums.PageOrientationEnum.Portrait
					Else
						InsightReportDesign.PageOrientation = TortenixCoreEnums.PageOrientationEnum.Landscape
					End If

				Case "watermark"
					InsightReportDesign.Watermark = Reader.Value

				Case "pageborder"
					' CType from String to an enum converts through the number, so the value must
					' be numeric text such as "2"; a member name would fail.
					InsightReportDesign.PageBorder = CType(Reader.Value, PageBorderTypeEnum)
				Case "pageborderstroke"
					InsightReportDesign.PageBorderStroke = Reader.Value

				Case "sectionbandcolumn"
					InsightReportDesign.asReport.SectionBandColumn = Reader.Value
				Case "sectionperrecord"
					InsightReportDesign.asReport.SectionPerRecord = CType(Reader.Value, Boolean)
				Case "sectionbanddescriptioncolumn"
					InsightReportDesign.asReport.SectionBandDescriptionColumn = Reader.Value

				Case "includereportname"
					InsightReportDesign.asReport.IncludeReportName = CType(Reader.Value, Boolean)
				Case "reportlayouttype"
					InsightReportDesign.ReportLayoutType = CType(Reader.Value, ReportLayoutTypeEnum)
				Case "versionmajor"
					InsightReportDesign.VersionMajor = CType(Reader.Value, Int32)
				Case "versionminor"
					InsightReportDesign.VersionMinor = CType(Reader.Value, Int32)
				Case "template"
					InsightReportDesign.asReport.Template = Reader.Value


			End Select
		End While

		' MoveToElement returns from the last attribute to the element, so that ReadXMLLevel
		' measures depth from the root.
		Reader.MoveToElement()

		Try
			' A failure while reading the body is reported to the user rather than thrown, and
			' whatever was read up to that point is kept.
			ReadXMLLevel(Reader.Depth, Reader, InsightReportDesign, InsightReportDesign)
		Catch ex As System.Exception
			Bootstrapper.PlatformHelper.DisplayErrorMessage("Read Report Attribute", ex.Message)
		End Try


		' An area with no sub-areas gets a hidden, 10-high sub-area, and the area itself is
		' hidden. For example, a report whose header and footer are both empty gains SubArea_1001
		' in the header and SubArea_1002 in the footer.
		If InsightReportDesign.Header.SubAreas.Count = 0 Then
			Dim SubArea As New SubArea(InsightReportDesign.Header)
			SubArea.Visible = New BooleanFormula(SubArea, "Visible", False)
			SubArea.Name = "SubArea_" & NextSubAreaID
			SubArea.Height = 10

			NextSubAreaID += 1
			InsightReportDesign.Header.SubAreas.Add(SubArea)
			InsightReportDesign.Header.Visible = New BooleanFormula(InsightReportDesign.Header, "Visible", False)
		End If


		If InsightReportDesign.Footer.SubAreas.Count = 0 Then
			Dim SubArea As New SubArea(InsightReportDesign.Footer)
			SubArea.Visible = New BooleanFormula(SubArea, "Visible", False)
			SubArea.Name = "SubArea_" & NextSubAreaID
			SubArea.Height = 10

			NextSubAreaID += 1
			InsightReportDesign.Footer.SubAreas.Add(SubArea)
			InsightReportDesign.Footer.Visible = New BooleanFormula(InsightReportDesign.Footer, "Visible", False)
		End If


		If InsightReportDesign.PageHeader.SubAreas.Count = 0 Then
			Dim SubArea As New SubArea(InsightReportDesign.PageHeader)
			SubArea.Visible = New BooleanFormula(SubArea, "Visible", False)
			SubArea.Name = "SubArea_" & NextSubAreaID
			SubArea.Height = 10

			NextSubAreaID += 1
			InsightReportDesign.PageHeader.SubAreas.Add(SubArea)
			InsightReportDesign.PageHeader.Visible = New BooleanFormula(InsightReportDesign.PageHeader, "Visible", False)
		End If


		If InsightReportDesign.PageFooter.SubAreas.Count = 0 Then

			Dim SubArea As New SubArea(InsightReportDesign.PageFooter)
			SubArea.Visible = New BooleanFormula(SubArea, "Visible", False)
			SubArea.Name = "SubArea_" & NextSubAreaID
			SubArea.Height = 10
			NextSubAreaID += 1
			InsightReportDesign.PageFooter.SubAreas.Add(SubArea)
			InsightReportDesign.PageFooter.Visible = New BooleanFormula(InsightReportDesign.PageFooter, "Visible", False)
		End If

		' After the report is read, its named template is loaded and attached; if that fails,
		' TemplateDesign is set to Nothing and the report still loads.
		If InsightReportDesign.isReport AndAlso InsightReportDesign.asReport.Template <> "" Then
			InsightReportDesign.asReport.TemplateDesign = DirectCast(OpenTemplateDesign(DirectCast(InsightReportDesign, InsightReport)), InsightReportTemplate)
		End If

	End Sub

	''' <summary>
	''' Works out the template's file path and reads it into a new template. A bare name is joined
	''' to the report's Source folder, and .tplx is added when there is no extension: Template
	''' "Standard" with Source "C:\Reports" becomes "C:\Reports\Standard.tplx". A name that already
	''' contains a folder is used as given. A missing or unreadable file shows a message and returns
	''' Nothing.
	''' </summary>
	Friend Function OpenTemplateDesign(ByVal InsightReportDesign As InsightReport) As InsightReportShared

		If InsightReportDesign.Template = "" Then
			Return Nothing
		End If

		Dim Filename As String = ""

		If System.IO.Path.GetDirectoryName(InsightReportDesign.Template) = "" Then
			If InsightReportDesign.Source <> "" Then
				Filename = InsightReportDesign.Source & "\"
			End If
		End If
		Filename &= InsightReportDesign.Template

		If System.IO.Path.GetExtension(Filename) = "" Then
			Filename &= ".tplx"
		End If

		Dim fi As FileInfo = New FileInfo(Filename)

		If fi.Exists Then
			Dim InsightReportTemplate As InsightReportTemplate = New InsightReportTemplate
			' Parent is set before reading so that ReadImages flags the template's images as
			' coming from the template.
			InsightReportTemplate.Parent = InsightReportDesign

			Dim w As XmlReaderSettings = New XmlReaderSettings()
			w.ConformanceLevel = ConformanceLevel.Fragment
			w.IgnoreWhitespace = True
			w.IgnoreComments = True

			Dim fs As FileStream = Nothing
			Dim r As XmlReader = Nothing
			Try
				fs = New FileStream(Filename, FileMode.Open, FileAccess.Read)

				r = XmlReader.Create(fs, w)

				r.MoveToContent()
				' Only a template root is accepted here; a report file is rejected.
				If r.Name.ToLower = "template" Then
					' A separate serialiser keeps the template's version and sub-area counter from
					' changing this instance's state in the middle of reading the report.
					Dim Serialiser As ReportSerialiser = New ReportSerialiser
					Serialiser.ReadReportAttributes(r, InsightReportTemplate)
				Else
					Throw New Exception("The file does not contain a report definition")
				End If

				r.Close()
				fs.Close()


				Return InsightReportTemplate

			Catch ex As System.Exception
				If r IsNot Nothing Then r.Close()
				If fs IsNot Nothing Then fs.Close()
				BaseViewModel.DisplayErrorMessage("Open Template", "The associated template definition " & Filename & " could not be read " & ex.Message)
				Return Nothing
			End Try

		Else
			BaseViewModel.DisplayErrorMessage("Open Template", "The associated template definition " & Filename & " does no exist")
			Return Nothing
		End If

	End Function

	''' <summary>
	''' Reads the children of the element at Depth, attaching new objects to CurrentElement: a
	''' report or band for areas, an area for sub-areas, a sub-area for display objects. Container
	''' cases recurse and return already positioned on the next sibling, so LevelComplete stays
	''' False and that node is examined again without another Read. Leaf cases set LevelComplete so
	''' that the outer loop calls Read. Example: Header at depth 1 recurses with Depth 1, and when
	''' the reader reaches Footer at depth 1 the inner call returns and this level handles Footer
	''' directly.
	''' </summary>
	Private Sub ReadXMLLevel(ByVal Depth As Integer, ByVal Reader As XmlReader, ByVal CurrentElement As Object, ByVal InsightReportDesign As InsightReportBase)

		While Reader.Read()

			Dim LevelComplete As Boolean = False
			While Not LevelComplete And Not Reader.EOF

				' Reaching a node no deeper than Depth means the parent element has closed, so
				' this level is finished.
				If Reader.Depth <= Depth Then Exit Sub
				' End tags and other non-element nodes break out to the outer Read, which advances
				' past them.
				If Not Reader.IsStartElement Then Exit While

				Dim LastElement As String = Reader.Name.ToLower
				Try

					Select Case Reader.Name.ToLower
						' Container elements whose children only touch the design pass Nothing as
						' CurrentElement; older element names are accepted alongside the current
						' ones.
						Case "localfields", "localvariables", "localfielddefinitions"
							ReadXMLLevel(Reader.Depth, Reader, Nothing, InsightReportDesign)

						Case "formulafielddefinitions"
							ReadXMLLevel(Reader.Depth, Reader, Nothing, InsightReportDesign)

						Case "images"
							ReadXMLLevel(Reader.Depth, Reader, Nothing, InsightReportDesign)

						Case "formulas"
							ReadXMLLevel(Reader.Depth, Reader, Nothing, InsightReportDesign)
						Case "formula"
							ReadFormula(Reader, InsightReportDesign)
							LevelComplete = True
						Case "publish"
							' Publish is read as a report; on any other design the cast throws and
							' the error is shown by the Catch below.
							ReadPublishAttributes(Reader, DirectCast(InsightReportDesign, InsightReport))
							LevelComplete = True
						Case "orderby"
							ReadXMLLevel(Reader.Depth, Reader, Nothing, InsightReportDesign)

						Case "orderbycolumn"
							ReadOrderByAttributes(Reader, InsightReportDesign)
							LevelComplete = True

						Case "localfield", "localvariable", "localfielddefinition"
							ReadLocalFieldDefinition(Reader, InsightReportDesign)
							LevelComplete = True

						Case "formulafielddefinition"
							ReadFormulaFieldDefinition(Reader, InsightReportDesign)
							LevelComplete = True

						Case "image"
							ReadImages(Reader, InsightReportDesign)
							LevelComplete = True

						' ReadBandAttributes creates the band and attaches it to the current
						' segment; its children are then read with the band as context, and an
						' empty header or footer gets the same hidden placeholder as the report's
						' areas.
						Case "band"
							Dim Band As Band = ReadBandAttributes(Reader, DirectCast(CurrentElement, SegmentBase))
							ReadXMLLevel(Reader.Depth, Reader, Band, InsightReportDesign)
							If Band.Header.SubAreas.Count = 0 Then
								Dim SubArea As New SubArea(Band.Header)
								SubArea.Visible = New BooleanFormula(SubArea, "Visible", False)
								SubArea.Name = "SubArea_" & NextSubAreaID
								SubArea.Height = 10

								NextSubAreaID += 1
								Band.Header.SubAreas.Add(SubArea)
								Band.Header.Visible = New BooleanFormula(Band.Header, "Visible", False)
							End If

							If Band.Footer.SubAreas.Count = 0 Then
								Dim SubArea As New SubArea(Band.Footer)
								SubArea.Visible = New BooleanFormula(SubArea, "Visible", False)
								SubArea.Name = "SubArea_" & NextSubAreaID
								SubArea.Height = 10
								NextSubAreaID += 1
								Band.Footer.SubAreas.Add(SubArea)
								Band.Footer.Visible = New BooleanFormula(Band.Footer, "Visible", False)
							End If

						' Page areas get fixed names, which are the same names that
						' ReadShapeAttributes maps old bottom-area references onto. Below version
						' 3, display objects sat directly in the area and the area carried a
						' height; they are wrapped in one generated sub-area of that height.
						Case "pageheader"
							Dim PageHeader As AreaBase = DirectCast(CurrentElement, InsightReportShared).PageHeader
							PageHeader.Name = "__PageHeader"

							Dim AreaHeight As Short
							ReaderAreaBaseAttributes(Reader, PageHeader, AreaHeight)
							If DefinitionXMLVersion < 3 Then
								Dim SubArea As New SubArea(PageHeader)
								SubArea.Name = "SubArea_" & NextSubAreaID

								NextSubAreaID += 1
								PageHeader.SubAreas.Add(SubArea)
								SubArea.Height = AreaHeight
								ReadXMLLevel(Reader.Depth, Reader, SubArea, InsightReportDesign)
							Else
								ReadXMLLevel(Reader.Depth, Reader, PageHeader, InsightReportDesign)
							End If
							' Every field in the page header is forced to evaluate at the
							' WriteReport stage, overriding whatever EvaluateDuring was saved.
							For Each SubArea As SubArea In PageHeader.SubAreas
								For Each DisplayObject As Tortenix.ViewModels.DisplayObject In SubArea.DisplayObjects
									If TypeOf DisplayObject Is BaseField Then
										DirectCast(DisplayObject, BaseField).EvaluateDuring = ReportStageEnum.WriteReport
									End If
								Next
							Next

						Case "pagefooter"
							Dim Pagefooter As AreaBase = DirectCast(CurrentElement, InsightReportShared).PageFooter
							Pagefooter.Name = "__PageFooter"
							Dim AreaHeight As Short
							ReaderAreaBaseAttributes(Reader, Pagefooter, AreaHeight)
							If DefinitionXMLVersion < 3 Then
								Dim SubArea As New SubArea(Pagefooter)
								SubArea.Name = "SubArea_" & NextSubAreaID

								NextSubAreaID += 1
								Pagefooter.SubAreas.Add(SubArea)
								SubArea.Height = AreaHeight
								ReadXMLLevel(Reader.Depth, Reader, SubArea, InsightReportDesign)
							Else
								ReadXMLLevel(Reader.Depth, Reader, Pagefooter, InsightReportDesign)
							End If
							For Each SubArea As SubArea In Pagefooter.SubAreas
								For Each DisplayObject As Tortenix.ViewModels.DisplayObject In SubArea.DisplayObjects
									If TypeOf DisplayObject Is BaseField Then
										DirectCast(DisplayObject, BaseField).EvaluateDuring = ReportStageEnum.WriteReport
									End If
								Next
							Next

						' Band areas are named after their band, so a band called Customer gets
						' "Customer_Header"; the report's own header is "__ReportHeader".
						Case "header"
							Dim Header As AreaBase = DirectCast(CurrentElement, SegmentBase).Header
							If TypeOf CurrentElement Is Band Then
								Header.Name = DirectCast(CurrentElement, Band).Name & "_Header"
							Else
								Header.Name = "__ReportHeader"
							End If

							Dim AreaHeight As Short
							ReaderAreaBaseAttributes(Reader, Header, AreaHeight)
							If DefinitionXMLVersion < 3 Then
								Dim SubArea As New SubArea(Header)
								SubArea.Name = "SubArea_" & NextSubAreaID

								NextSubAreaID += 1
								Header.SubAreas.Add(SubArea)
								SubArea.Height = AreaHeight
								ReadXMLLevel(Reader.Depth, Reader, SubArea, InsightReportDesign)
							Else
								ReadXMLLevel(Reader.Depth, Reader, Header, InsightReportDesign)
							End If

						Case "footer"
							Dim Footer As AreaBase = DirectCast(CurrentElement, SegmentBase).Footer
							If TypeOf CurrentElement Is Band Then
								Footer.Name = DirectCast(CurrentElement, Band).Name & "_Footer"
							Else
								Footer.Name = "__ReportFooter"
							End If

							Dim AreaHeight As Short

							ReaderAreaBaseAttributes(Reader, Footer, AreaHeight)

							If DefinitionXMLVersion < 3 Then
								Dim SubArea As New SubArea(Footer)
								SubArea.Name = "SubArea_" & NextSubAreaID

								NextSubAreaID += 1
								Footer.SubAreas.Add(SubArea)
								SubArea.Height = AreaHeight
								ReadXMLLevel(Reader.Depth, Reader, SubArea, InsightReportDesign)
							Else
								ReadXMLLevel(Reader.Depth, Reader, Footer, InsightReportDesign)
							End If

						' ReadDetailAttributes also reads the detail's children and adds it to the
						' segment; only details inside a band receive a derived name here.
						Case "detail"
							Dim Detail As Detail = ReadDetailAttributes(Reader, DirectCast(CurrentElement, SegmentBase), InsightReportDesign)
							If TypeOf CurrentElement Is Band Then
								Detail.Name = DirectCast(CurrentElement, Band).Name & "_Detail"
							End If

						' The sub-area's attributes are read before it is added, then its display
						' objects are read with the sub-area as context.
						Case "subarea"
							Dim SubArea As New SubArea(DirectCast(CurrentElement, AreaBase))
							ReadSubAreaAttributes(Reader, SubArea)
							DirectCast(CurrentElement, AreaBase).SubAreas.Add(SubArea)
							ReadXMLLevel(Reader.Depth, Reader, SubArea, InsightReportDesign)

						' A display object directly under an area, as in the older layout, goes
						' into the area's first sub-area, which is created if none exists.
						Case "displayobject"
							If TypeOf CurrentElement Is AreaBase Then
								If DirectCast(CurrentElement, AreaBase).SubAreas.Count = 0 Then
									Dim SubArea As New SubArea(DirectCast(CurrentElement, AreaBase))
									SubArea.Name = "SubArea_" & NextSubAreaID

									NextSubAreaID += 1
									DirectCast(CurrentElement, AreaBase).SubAreas.Add(SubArea)
								End If

								ReadDisplayObjectAttributes(Reader, DirectCast(CurrentElement, AreaBase).SubAreas(0), InsightReportDesign)
							Else
								ReadDisplayObjectAttributes(Reader, DirectCast(CurrentElement, SubArea), InsightReportDesign)
							End If

							LevelComplete = True

						' Unknown elements count as leaves, so the next Read steps into any
						' children they have, and those children are then dispatched at this same
						' level.
						Case Else
							LevelComplete = True

					End Select
				Catch ex As Exception
					Bootstrapper.PlatformHelper.DisplayErrorMessage("Read Definition", ex.Message)
					LevelComplete = True
				End Try
			End While

		End While


	End Sub

	''' <summary>
	''' A value of "formula" creates a BooleanFormula with default True; its text is attached later
	''' by ReadFormula from the Formulas block.
	''' </summary>
	Private Sub ReadSubAreaAttributes(ByVal Reader As XmlReader, ByVal SubArea As SubArea)

		While Reader.MoveToNextAttribute()

			Select Case Reader.Name.ToLower
				Case "name"
					SubArea.Name = Reader.Value
				Case "visible"
					If Reader.Value.ToLower = "formula" Then
						SubArea.Visible = New BooleanFormula(SubArea, "Visible", True)
					Else
						SubArea.Visible = New BooleanFormula(SubArea, "Visible", CType(Reader.Value, Boolean))
					End If

				Case "height"
					SubArea.Height = CType(Reader.Value, Int16)
				Case "heightcangrow"
					SubArea.HeightCanGrow = CType(Reader.Value, Boolean)
				Case "keeptogether"
					SubArea.KeepTogether = CType(Reader.Value, Boolean)

				Case "newpage"
					If Reader.Value.ToLower = "formula" Then
						SubArea.NewPage = New BooleanFormula(SubArea, "NewPage", True)
					Else
						SubArea.NewPage = New BooleanFormula(SubArea, "NewPage", CType(Reader.Value, Boolean))
					End If
			End Select
		End While

		Reader.MoveToElement()

	End Sub
	''' <summary>
	''' Creates a detail for the segment, reads its attributes and children, and only then adds it
	''' to the segment's Details list.
	''' </summary>
	Private Function ReadDetailAttributes(ByVal Reader As XmlReader, ByVal Segment As SegmentBase, ByVal InsightReportDesign As InsightReportBase) As Detail

		Dim Detail As Detail = New Detail(Segment)

		Dim AreaHeight As Short
		ReaderAreaBaseAttributes(Reader, Detail, AreaHeight)

		If DefinitionXMLVersion < 3 Then
			Dim SubArea As New SubArea(Detail)
			SubArea.Name = "SubArea_" & NextSubAreaID

			NextSubAreaID += 1
			Detail.SubAreas.Add(SubArea)
			SubArea.Height = AreaHeight
			ReadXMLLevel(Reader.Depth, Reader, SubArea, InsightReportDesign)
		Else
			ReadXMLLevel(Reader.Depth, Reader, Detail, InsightReportDesign)
		End If

		Segment.Details.Add(Detail)

		Reader.MoveToElement()

		Return Detail

	End Function

	''' <summary>
	''' The area height is handed back through AreaHeight and used by callers only below version 3.
	''' The type-specific attributes are cast to Detail, Footer or Header, so one appearing on the
	''' wrong element throws, and ReadXMLLevel reports it.
	''' </summary>
	Private Sub ReaderAreaBaseAttributes(ByVal Reader As XmlReader, ByVal Area As AreaBase, ByRef AreaHeight As Short)

		While Reader.MoveToNextAttribute()

			Select Case Reader.Name.ToLower
				Case "visible"
					If Reader.Value.ToLower = "formula" Then
						Area.Visible = New BooleanFormula(Area, "Visible", True)
					Else
						Area.Visible = New BooleanFormula(Area, "Visible", CType(Reader.Value, Boolean))
					End If
				Case "height"
					AreaHeight = CType(Reader.Value, Int16)
				Case "heightcangrow"
					Area.HeightCanGrow = CType(Reader.Value, Boolean)
				Case "keeptogether"
					Area.KeepTogether = CType(Reader.Value, Boolean)
				Case "detailwidth"
					CType(Area, Detail).DetailWidth = CType(Reader.Value, Integer)
				Case "bottomofpage"
					CType(Area, Footer).BottomOfPage = CType(Reader.Value, Boolean)
				Case "repeatonpagebreak"
					CType(Area, Header).RepeatOnPageBreak = CType(Reader.Value, Boolean)
			End Select
		End While
		Reader.MoveToElement()

	End Sub

	''' <summary>
	''' Creates the band, reads its attributes and then adds it to the segment, so the band already
	''' has its name when AddBand runs.
	''' </summary>
	Private Function ReadBandAttributes(ByVal Reader As XmlReader, ByVal Segment As SegmentBase) As Band

		Dim Band As New Band
		Band.Parent = Segment

		While Reader.MoveToNextAttribute()

			Select Case Reader.Name.ToLower
				Case "name"
					Band.Name = Reader.Value
				Case "banddatacolumn"
					Band.BandDataColumn = Reader.Value
				Case "newpage"
					Band.NewPage = CType(Reader.Value, Boolean)
				Case "orderby"
					' Unlike GroupBy, OrderBy takes only a Boolean; the text "formula" fails to
					' convert.
					Band.OrderBy = New BooleanFormula(Band, "OrderBy", CType(Reader.Value, Boolean))
				Case "keeptogether"
					Band.KeepTogether = CType(Reader.Value, Boolean)
				Case "groupby"
					If Reader.Value.ToLower = "formula" Then
						Band.GroupBy = New BooleanFormula(Band, "GroupBy", True)
					Else
						Band.GroupBy = New BooleanFormula(Band, "GroupBy", CType(Reader.Value, Boolean))
					End If
			End Select
		End While

		Segment.AddBand(Band)
		Reader.MoveToElement()
		Return Band

	End Function
	''' <summary>
	''' Works in two phases. First, the DisplayObject element's attributes are collected into locals
	''' that start with defaults. Then the class chosen by DisplayObjectType is built, reads its own
	''' child element and is added to the sub-area. The common properties are applied last. When the
	''' type attribute is missing the object is built as a DataField, and Opacity defaults to 0.
	''' </summary>
	Private Sub ReadDisplayObjectAttributes(ByVal Reader As XmlReader, ByVal SubArea As SubArea, ByVal InsightReportDesign As InsightReportBase)

		Dim Name As String = ""
		Dim FieldType As DisplayObjectTypeEnum = DisplayObjectTypeEnum.DataField
		Dim Width As Int16 = 0
		Dim Height As Int16 = 0
		Dim Opacity As Double = 0
		Dim HorizAlign As HorizontalAlignmentEnum = HorizontalAlignmentEnum.Left
		Dim HorizOffset As Int16 = 0
		Dim VertOffset As Int16 = 0
		Dim Background As String = "Transparent"
		Dim Foreground As String = "Black"
		Dim LocalFieldName As String = ""
		Dim VisibleValue As String = ""

		Dim DisplayObject As DisplayObject


		While Reader.MoveToNextAttribute

			Select Case Reader.Name.ToLower
				Case "name"
					Name = Reader.Value
				Case "height"
					Height = CType(Reader.Value, Int16)
				Case "width"
					Width = CType(Reader.Value, Int16)
				Case "horizontalalignment"
					' Only numeric text is recognised; any other value leaves the alignment as
					' Left.
					Select Case Reader.Value.ToString
						Case "0"
							HorizAlign = HorizontalAlignmentEnum.Left
						Case "1"
							HorizAlign = HorizontalAlignmentEnum.Centre
						Case "2"
							HorizAlign = HorizontalAlignmentEnum.Right
					End Select

				Case "horizoffset"
					HorizOffset = CType(Reader.Value, Int16)
				Case "vertoffset"
					VertOffset = CType(Reader.Value, Int16)
				Case "background"
					Background = Reader.Value
				Case "foreground"
					Foreground = Reader.Value
				Case "opacity"
					Opacity = CType(Reader.Value, Double)
				Case "localfieldname"
					LocalFieldName = Reader.Value
				Case "visible"
					VisibleValue = Reader.Value
				Case "displayobjecttype"
					Dim FieldText As String = Reader.Value.ToLower
					Select Case FieldText
						Case "datafield"
							FieldType = DisplayObjectTypeEnum.DataField
							' Below version 3, special fields were data fields with "__" names:
							' "__PageNo" becomes a special field, "__ReportDate" stays a data
							' field, and other "__" names become local fields. Name must be read
							' before this attribute, which holds because the writer puts Name
							' first.
							If DefinitionXMLVersion < 3 Then
								If Name = "__PageNo" Then
									FieldType = DisplayObjectTypeEnum.SpecialField
								ElseIf Name = "__ReportDate" Then
								ElseIf Name.Substring(0, 2) = "__" Then
									Dim WorkName As String = Name
									' A trailing two-character "_x" suffix is removed before the
									' lookup, so "__Total_1" becomes "__Total", and it is linked
									' only if a local field definition has that key.
									If WorkName.Substring(WorkName.Length - 2, 1) = "_" Then
										WorkName = WorkName.Substring(0, WorkName.Length - 2)
									End If
									FieldType = DisplayObjectTypeEnum.LocalField
									If InsightReportDesign.asReport.LocalFieldDefinitions.ContainsKey(WorkName) Then
										LocalFieldName = WorkName
									End If
								End If
							End If
						Case "pagenofield"
							FieldType = DisplayObjectTypeEnum.SpecialField
						Case "specialfield"
							FieldType = DisplayObjectTypeEnum.SpecialField
						Case "localfield"
							FieldType = DisplayObjectTypeEnum.LocalField
						Case "formulafield"
							FieldType = DisplayObjectTypeEnum.FormulaField
						Case "textfield"
							FieldType = DisplayObjectTypeEnum.TextField
						Case "summaryfield"
							FieldType = DisplayObjectTypeEnum.SummaryField
						Case "shape"
							FieldType = DisplayObjectTypeEnum.Shape
						Case "image"
							FieldType = DisplayObjectTypeEnum.Image
						Case "subreport"
							FieldType = DisplayObjectTypeEnum.SubReport

						Case Else
							Bootstrapper.PlatformHelper.DisplayErrorMessage("Read Display Object VBalue", "Unknown field type " & Reader.Value.ToLower)
					End Select
			End Select
		End While

		DisplayObject = Nothing
		Select Case FieldType
			Case DisplayObjectTypeEnum.DataField
				DisplayObject = New DataField(SubArea, Name)
				ReadDataFieldAttributes(Reader, DirectCast(DisplayObject, DataField))
				SubArea.DisplayObjects.Add(DisplayObject)

			Case DisplayObjectTypeEnum.LocalField
				DisplayObject = New LocalField(SubArea, Name)
				ReadLocalFieldAttributes(Reader, DirectCast(DisplayObject, LocalField))
				SubArea.DisplayObjects.Add(DisplayObject)
				' For old definitions the name worked out above replaces any LocalFieldName read
				' from the child element.
				If DefinitionXMLVersion < 3 Then
					DirectCast(DisplayObject, LocalField).LocalFieldName = LocalFieldName
				End If

			Case DisplayObjectTypeEnum.FormulaField
				DisplayObject = New FormulaField(SubArea, Name)
				ReadFormulaFieldAttributes(Reader, DirectCast(DisplayObject, FormulaField))
				SubArea.DisplayObjects.Add(DisplayObject)


			Case DisplayObjectTypeEnum.SpecialField
				DisplayObject = New SpecialField(SubArea, Name)
				' Below version 5 a special field starts out as a page number, and an explicit
				' type attribute in the child element can still change that.
				If DefinitionXMLVersion < 5 Then
					DirectCast(DisplayObject, SpecialField).SpecialFieldType = SpecialFieldTypeEnum.PageNo
				End If

				ReadSpecialFieldAttributes(Reader, DirectCast(DisplayObject, SpecialField))
				SubArea.DisplayObjects.Add(DisplayObject)

			Case DisplayObjectTypeEnum.TextField
				DisplayObject = New TextField(SubArea, Name)
				ReadTextFieldAttributes(Reader, DirectCast(DisplayObject, TextField))
				SubArea.DisplayObjects.Add(DisplayObject)

			Case DisplayObjectTypeEnum.SummaryField
				DisplayObject = New SummaryField(SubArea, Name)
				' The band name defaults to the name of the sub-area's parent's parent, and a
				' BandName attribute in the child element overrides it.
				DirectCast(DisplayObject, SummaryField).BandName = SubArea.Parent.Parent.Name
				ReadSummaryFieldAttributes(Reader, DirectCast(DisplayObject, SummaryField))
				SubArea.DisplayObjects.Add(DisplayObject)


			Case DisplayObjectTypeEnum.Shape
				DisplayObject = ReadShapeAttributes(Reader, SubArea, Name)
				SubArea.DisplayObjects.Add(DisplayObject)


			Case DisplayObjectTypeEnum.Image
				DisplayObject = New ImageDisplay(SubArea, Name)
				' The image key defaults to the object name, and an attribute on the child Image
				' element can replace it.
				DirectCast(DisplayObject, ImageDisplay).ImageKey = Name
				ReadImageAttributes(Reader, DirectCast(DisplayObject, ImageDisplay))
				SubArea.DisplayObjects.Add(DisplayObject)

			Case DisplayObjectTypeEnum.SubReport
				' Below version 8 a sub-report's horizontal offset is reset to 0.
				If DefinitionXMLVersion < 8 Then
					HorizOffset = 0
				End If
				Dim SubInsightReportDesign As New InsightSubReport(InsightReportDesign)
				SubInsightReportDesign.Name = Name
				DisplayObject = New SubReport(SubArea, SubInsightReportDesign)
				DisplayObject.Name = Name
				' Visibility is applied only when the attribute was present, so a missing
				' attribute leaves the constructor's default in place.
				If VisibleValue <> "" Then
					If VisibleValue.ToLower = "formula" Then
						DisplayObject.Visible = New BooleanFormula(DisplayObject, "Visible", True)
					Else
						DisplayObject.Visible = New BooleanFormula(DisplayObject, "Visible", CType(VisibleValue, Boolean))
					End If
				End If
				SubArea.DisplayObjects.Add(DisplayObject)
				' The object is added before its content is read. ReadSubReportAttributes steps
				' into the SubReport child, and ReadXMLLevel then reads its body with the
				' sub-report as both context and design, so its formulas and fields attach to it.
				ReadSubReportAttributes(SubInsightReportDesign, Reader)
				ReadXMLLevel(Reader.Depth, Reader, SubInsightReportDesign, SubInsightReportDesign)

		End Select
		' The collected common values are applied after construction, overriding what the
		' type-specific readers or constructors set, and objects read from a template are flagged
		' as template elements.
		DisplayObject.Height = Height
		DisplayObject.Width = Width
		DisplayObject.HorizontalAlignment = HorizAlign
		DisplayObject.HorizOffset = HorizOffset
		DisplayObject.VertOffset = VertOffset
		DisplayObject.Background = Background
		DisplayObject.Foreground = Foreground
		DisplayObject.Opacity = Opacity
		DisplayObject.TemplateElement = InsightReportDesign.isTemplate

	End Sub

	''' <summary>
	''' Reader.Read moves from the DisplayObject element to its first child, the type-specific
	''' element. Each attribute there goes through the shared BaseField handling and then the
	''' data-field names, where "data" is accepted as an older name for the column.
	''' </summary>
	Private Sub ReadDataFieldAttributes(ByVal Reader As XmlReader, ByRef DataField As DataField)

		Reader.Read()

		While Reader.MoveToNextAttribute
			ReadBaseFieldAttributes(Reader, DataField)

			Select Case Reader.Name.ToLower
				Case "data", "datacolumn"
					DataField.DataColumn = Reader.Value

			End Select
		End While

		Reader.MoveToElement()

	End Sub

	Private Sub ReadLocalFieldAttributes(ByVal Reader As XmlReader, ByRef LocalField As LocalField)

		Reader.Read()

		While Reader.MoveToNextAttribute
			ReadBaseFieldAttributes(Reader, LocalField)

			Select Case Reader.Name.ToLower
				Case "localfieldname"
					LocalField.LocalFieldName = Reader.Value

			End Select
		End While

		Reader.MoveToElement()

	End Sub
	Private Sub ReadFormulaFieldAttributes(ByVal Reader As XmlReader, ByRef FormulaField As FormulaField)

		Reader.Read()

		While Reader.MoveToNextAttribute
			ReadBaseFieldAttributes(Reader, FormulaField)

			Select Case Reader.Name.ToLower
				Case "formulaname"
					FormulaField.FormulaName = Reader.Value

			End Select
		End While

		Reader.MoveToElement()

	End Sub

	''' <summary>
	''' Only "currentdate" and "pageno" are recognised as types. Page numbers in definitions below
	''' version 3 are given the format "Page # of #". EvaluateDuring is always set to WriteReport,
	''' overriding the saved attribute.
	''' </summary>
	Private Sub ReadSpecialFieldAttributes(ByVal Reader As XmlReader, ByRef SpecialField As SpecialField)

		Reader.Read()

		While Reader.MoveToNextAttribute
			ReadBaseFieldAttributes(Reader, SpecialField)

			Select Case Reader.Name.ToLower
				Case "specialfieldtype"
					Select Case Reader.Value.ToLower
						Case "currentdate"
							SpecialField.SpecialFieldType = SpecialFieldTypeEnum.CurrentDate
						Case "pageno"
							SpecialField.SpecialFieldType = SpecialFieldTypeEnum.PageNo
					End Select
			End Select
		End While
		If DefinitionXMLVersion < 3 Then
			If SpecialField.SpecialFieldType = SpecialFieldTypeEnum.PageNo Then
				If SpecialField.Format <> "Page # of #" Then
					SpecialField.Format = "Page # of #"
				End If
			End If
		End If
		SpecialField.EvaluateDuring = ReportStageEnum.WriteReport
		Reader.MoveToElement()

	End Sub

	Private Sub ReadTextFieldAttributes(ByVal Reader As XmlReader, ByRef TextField As TextField)

		Reader.Read()

		While Reader.MoveToNextAttribute
			ReadBaseFieldAttributes(Reader, TextField)

			Select Case Reader.Name.ToLower
				Case "linkeddetailfield"
					TextField.LinkedDetailField = Reader.Value
				Case "data", "datavalue"
					TextField.DataValue = Reader.Value
				Case "embeddeddatafields"
					TextField.EmbeddedDataFields = CType(Reader.Value, Boolean)

			End Select
		End While
		' Below version 3 the flag is derived from the text: "Total {Amount}" contains both braces
		' and gives True, while plain "Total" gives False.
		If DefinitionXMLVersion < 3 Then
			With TextField
				If .DataValue.IndexOf("{") >= 0 And .DataValue.IndexOf("}") >= 0 Then
					.EmbeddedDataFields = True
				Else
					.EmbeddedDataFields = False
				End If
			End With
		End If
		Reader.MoveToElement()

	End Sub

	''' <summary>
	''' Summary types are matched by short lower-case names; an unrecognised value leaves the type
	''' unchanged.
	''' </summary>
	Private Sub ReadSummaryFieldAttributes(ByVal Reader As XmlReader, ByRef SummaryField As SummaryField)

		Reader.Read()

		While Reader.MoveToNextAttribute
			ReadBaseFieldAttributes(Reader, SummaryField)

			Select Case Reader.Name.ToLower
				Case "detailfieldname"
					SummaryField.DetailFieldName = Reader.Value

				Case "fieldsummarytype"
					Select Case Reader.Value.ToLower
						Case "sum"
							SummaryField.FieldSummaryType = FieldSummaryTypeEnum.Sum
						Case "ave"
							SummaryField.FieldSummaryType = FieldSummaryTypeEnum.Ave
						Case "max"
							SummaryField.FieldSummaryType = FieldSummaryTypeEnum.Max
						Case "min"
							SummaryField.FieldSummaryType = FieldSummaryTypeEnum.Min
						Case "count"
							SummaryField.FieldSummaryType = FieldSummaryTypeEnum.Count
					End Select
				Case "bandname"
					SummaryField.BandName = Reader.Value
			End Select
		End While
		Reader.MoveToElement()

	End Sub

	''' <summary>
	''' Collects shape attributes from the child element, then builds a LineShape or a
	''' RectangleShape. "bottomarea" is honoured only below version 3, while "bottomsubarea" is
	''' always honoured.
	''' </summary>
	Private Function ReadShapeAttributes(ByVal Reader As XmlReader, ByVal subarea As SubArea, ByVal Name As String) As DisplayObject

		Dim ShapeType As ShapeTypeEnum
		Dim LineShapeType As LineShapeTypeEnum

		Dim BottomArea As String = ""
		Dim BottomVertOffset As Integer = 0
		Dim RadiusX As Int16 = 0
		Dim RadiusY As Int16 = 0
		Dim ChartBorder As Boolean
		Dim BorderStrokeThickness As Int16
		Dim BorderStroke As String = "Black"

		Reader.Read()

		While Reader.MoveToNextAttribute
			Select Case Reader.Name.ToLower
				Case "bottomarea"
					If DefinitionXMLVersion < 3 Then
						BottomArea = Reader.Value
					End If
				Case "bottomsubarea"
					BottomArea = Reader.Value
				Case "bottomvertoffset"
					BottomVertOffset = CType(Reader.Value, Int32)
				Case "shapetype"
					Select Case Reader.Value.ToLower
						Case "rectangle"
							ShapeType = ShapeTypeEnum.Rectangle
						Case "line"
							ShapeType = ShapeTypeEnum.Line
						Case "chart"
							ShapeType = ShapeTypeEnum.Chart

					End Select
				Case "lineshapetype"
					Select Case Reader.Value.ToLower
						Case "horizontal"
							LineShapeType = LineShapeTypeEnum.Horizontal
						Case "vertical"
							LineShapeType = LineShapeTypeEnum.Vertical
						' Any line type other than horizontal or vertical is read as Free.
						Case Else
							LineShapeType = LineShapeTypeEnum.Free


					End Select

				Case "radiusx"
					RadiusX = CType(Reader.Value, Int16)
				Case "radiusy"
					RadiusY = CType(Reader.Value, Int16)
				Case "chartborder"
					ChartBorder = CType(Reader.Value, Boolean)
				Case "borderstrokethickness"
					BorderStrokeThickness = CType(Reader.Value, Int16)
				Case "borderstroke"
					BorderStroke = Reader.Value
			End Select

		End While

		' Below version 7, combined area names are mapped to the current fixed names; for example,
		' "__ReportHeader_Header" becomes "__ReportHeader".
		If DefinitionXMLVersion < 7 Then
			If BottomArea = "__PageHeader_Footer" Then
				BottomArea = "__PageFooter"
			End If
			If BottomArea = "__PageHeader_Header" Then
				BottomArea = "__PageHeader"
			End If
			If BottomArea = "__ReportFooter_Footer" Then
				BottomArea = "__ReportFooter"
			End If
			If BottomArea = "__ReportHeader_Header" Then
				BottomArea = "__ReportHeader"
			End If
		End If
		Reader.MoveToElement()


		Select Case ShapeType
			Case ShapeTypeEnum.Line
				Dim LineShape As New LineShape(subarea, Name)
				LineShape.BottomSubArea = BottomArea
				LineShape.BottomVertOffset = BottomVertOffset
				LineShape.ShapeType = ShapeType
				LineShape.LineShapeType = LineShapeType

				Return LineShape

			Case ShapeTypeEnum.Rectangle
				Dim Rectangle As New RectangleShape(subarea, Name)
				Rectangle.BottomSubArea = BottomArea
				Rectangle.BottomVertOffset = BottomVertOffset
				Rectangle.ShapeType = ShapeType
				Rectangle.RadiusX = RadiusX
				Rectangle.RadiusY = RadiusY

				Return Rectangle


			Case ShapeTypeEnum.Chart


		End Select

		Return Nothing

	End Function

	''' <summary>
	''' Steps back to the DisplayObject element and searches, with a case-sensitive match, for a
	''' descendant named Image; either attribute name sets the key.
	''' </summary>
	Private Sub ReadImageAttributes(ByVal Reader As XmlReader, ByRef Image As ImageDisplay)

		Reader.MoveToElement()

		Dim success As Boolean = Reader.ReadToDescendant("Image")
		If success Then
			While Reader.MoveToNextAttribute
				Select Case Reader.Name.ToLower
					Case "imagename", "imagekey"
						Image.ImageKey = Reader.Value

				End Select
			End While
		End If

	End Sub

	''' <summary>
	''' Reader.Read moves into the SubReport child, whose attributes SerializeReport wrote; name and
	''' version are not read here because the display object supplies the name.
	''' </summary>
	Private Sub ReadSubReportAttributes(ByVal SubInsightReportDesign As InsightSubReport, ByVal Reader As XmlReader)

		Reader.Read()

		While Reader.MoveToNextAttribute

			Select Case Reader.Name.ToLower
				Case "topmargin"
					SubInsightReportDesign.TopMargin = CType(Reader.Value, Int16)
				Case "bottommargin"
					SubInsightReportDesign.BottomMargin = CType(Reader.Value, Int16)
				Case "leftmargin"
					SubInsightReportDesign.LeftMargin = CType(Reader.Value, Int16)
				Case "rightmargin"
					SubInsightReportDesign.RightMargin = CType(Reader.Value, Int16)
				Case "background"
					SubInsightReportDesign.Background = Reader.Value
				Case "datamember"
					SubInsightReportDesign.DataMember = Reader.Value
				Case "pageborder"
					SubInsightReportDesign.PageBorder = CType(Reader.Value, PageBorderTypeEnum)
				Case "pageborderstroke"
					SubInsightReportDesign.PageBorderStroke = Reader.Value
				Case "linkfilter"
					SubInsightReportDesign.LinkFilter = Reader.Value

			End Select
		End While
		Reader.MoveToElement()

	End Sub

	''' <summary>
	''' Handles the single attribute the reader is currently on and does not move the reader; names
	''' it does not know fall through, so each field reader can check its own names afterwards.
	''' </summary>
	Private Sub ReadBaseFieldAttributes(ByVal Reader As XmlReader, ByRef BaseField As BaseField)
		Select Case Reader.Name.ToLower
			Case "fontfamilyname"
				BaseField.FontFamilyName = Reader.Value
			Case "fontsize"
				' Font sizes are stored as Byte, so a value above 255 throws; ReadXMLLevel reports
				' the error and skips the element.
				BaseField.FontSize = CType(Reader.Value, Byte)
			Case "fontstyle"
				Select Case Reader.Value.ToLower
					Case "normal"
						BaseField.FontStyle = TortenixCoreEnums.FontStyleEnum.Normal
					Case "italic"
						BaseField.FontStyle = TortenixCoreEnums.FontStyleEnum.Italic
					Case "oblique"
						BaseField.FontStyle = TortenixCoreEnums.FontStyleEnum.Oblique
				End Select
			Case "fontweight"
				Select Case Reader.Value.ToLower
					Case "bold"
						BaseField.FontWeight = TortenixCoreEnums.FontWeightEnum.Bold
					Case Else
						BaseField.FontWeight = TortenixCoreEnums.FontWeightEnum.Normal
				End Select
			Case "topborder"
				BaseField.TopBorder = CType(Reader.Value, BorderTypeEnum)
			Case "bottomborder"
				BaseField.BottomBorder = CType(Reader.Value, BorderTypeEnum)
			Case "leftborder"
				BaseField.LeftBorder = CType(Reader.Value, BorderTypeEnum)
			Case "rightborder"
				BaseField.RightBorder = CType(Reader.Value, BorderTypeEnum)
			Case "textalignment"
				BaseField.TextAlignment = CType(Reader.Value, TortenixCoreEnums.TextAlignmentEnum)
			Case "format"
				BaseField.Format = Reader.Value
			Case "borderstrokethickness"
				BaseField.BorderStrokeThickness = CType(Reader.Value, Double)
			Case "borderstroke"
				BaseField.BorderStroke = Reader.Value
			Case "heightcangrow"
				BaseField.HeightCanGrow = CType(Reader.Value, Boolean)
			Case "widthcangrow"
				BaseField.WidthCanGrow = CType(Reader.Value, Boolean)
			Case "multiline"
				BaseField.MultiLine = CType(Reader.Value, Boolean)
			Case "textdecoration"
				BaseField.TextDecoration = CType(Reader.Value, TextDecorationEnum)

			Case "datatype"
				' Type.GetType finds no type named "System.Integer", so that value is mapped to
				' System.Int32 by hand; other names are resolved as given, and an unknown name
				' leaves DataType Nothing.
				If Reader.Value = "System.Integer" Then
					BaseField.DataType = System.Type.GetType("System.Int32")
				Else
					BaseField.DataType = System.Type.GetType(Reader.Value)

				End If
			Case "isrtf"
				BaseField.isRTF = CType(Reader.Value, Boolean)
			Case "isxml"
				BaseField.isXML = CType(Reader.Value, Boolean)
			Case "evaluateduring"
				BaseField.EvaluateDuring = CType(Reader.Value, ReportStageEnum)
			Case "angle"
				BaseField.Angle = CType(Reader.Value, Int16)
			Case "visible"
				' "formula" gives a default of True and waits for ReadFormula to attach the text;
				' any other value must convert to a Boolean.
				If Reader.Value.ToLower = "formula" Then
					BaseField.Visible = New BooleanFormula(BaseField, "Visible", True)
				Else
					BaseField.Visible = New BooleanFormula(BaseField, "Visible", CType(Reader.Value, Boolean))
				End If

			Case "hideifduplicated"
				BaseField.HideIfDuplicated = New BooleanFormula(BaseField, "HideIfDuplicated", CType(Reader.Value, Boolean))


		End Select
	End Sub

	''' <summary>
	''' Adds a local field definition to the report. An empty value counts as no default, and then
	''' Decimal fields get 0 and String fields get "", while other types keep Nothing. The type
	''' defaults to String when no datatype attribute is present.
	''' </summary>
	Private Sub ReadLocalFieldDefinition(ByVal Reader As XmlReader, ByVal InsightReportDesign As InsightReportBase)

		Dim Name As String = ""
		Dim DefaultValue As Object = Nothing
		Dim DataType As Type = GetType(String)

		While Reader.MoveToNextAttribute()
			Select Case Reader.Name.ToLower
				Case "name"
					Name = Reader.Value
				Case "datatype"
					DataType = System.Type.GetType(Reader.Value)
				Case "defaultdatavalue", "datavalue", "data"
					If Reader.Value <> "" Then
						DefaultValue = Reader.Value
					End If

			End Select
		End While
		If DataType Is GetType(Decimal) And DefaultValue Is Nothing Then
			DefaultValue = 0
		ElseIf DataType Is GetType(String) And DefaultValue Is Nothing Then
			DefaultValue = ""
		End If


		Dim LocalFieldDefinition As LocalFieldDefinition = New LocalFieldDefinition(DataType, DefaultValue)

		InsightReportDesign.asReport.LocalFieldDefinitions.Add(Name, LocalFieldDefinition)

		Reader.MoveToElement()

	End Sub

	''' <summary>
	''' The definition starts with empty text; ReadFormula later fills it in from the Formulas block
	''' using the same name.
	''' </summary>
	Private Sub ReadFormulaFieldDefinition(ByVal Reader As XmlReader, ByVal InsightReportDesign As InsightReportBase)

		Dim Name As String = ""
		Dim DataType As Type = GetType(String)

		While Reader.MoveToNextAttribute()
			Select Case Reader.Name.ToLower
				Case "name"
					Name = Reader.Value
				Case "datatype"
					DataType = System.Type.GetType(Reader.Value)

			End Select
		End While

		Dim FormulaFieldDefinition As FormulaFieldDefinition = New FormulaFieldDefinition(DataType, "")

		InsightReportDesign.FormulaFieldDefinitions.Add(Name, FormulaFieldDefinition)

		Reader.MoveToElement()

	End Sub

	''' <summary>
	''' Adds one image to the primary report's collection, with the image name defaulting to the key
	''' and the type defaulting to BMP. Images read while loading a template that has a parent
	''' report are flagged as coming from the template, so the writer leaves them out when saving
	''' the report.
	''' </summary>
	Private Sub ReadImages(ByVal Reader As XmlReader, ByVal InsightReportDesign As InsightReportBase)

		Dim Key As String = ""
		Dim ImageName As String = ""
		Dim ImageBinary As String = ""
		Dim ImageType As ImageTypeEnum = ImageTypeEnum.BMP

		While Reader.MoveToNextAttribute()
			Select Case Reader.Name.ToLower
				Case "name", "key"
					Key = Reader.Value
				Case "imagename"
					ImageName = Reader.Value
				Case "imagebinary"
					ImageBinary = Reader.Value
				Case "imagetype"
					Select Case Reader.Value.ToLower
						Case "bmp"
							ImageType = ImageTypeEnum.BMP
						Case "gif"
							ImageType = ImageTypeEnum.GIF
						Case "jpg"
							ImageType = ImageTypeEnum.JPG
						Case "png"
							ImageType = ImageTypeEnum.PNG
						Case "tif"
							ImageType = ImageTypeEnum.TIF
					End Select

			End Select
		End While

		If ImageName = "" Then
			ImageName = Key
		End If

		Dim ImageFromTemplate As Boolean = False

		If InsightReportDesign.isTemplate And InsightReportDesign.Parent IsNot Nothing Then
			ImageFromTemplate = True
		End If

		If ImageBinary = "" Then
			InsightReportDesign.PrimaryReport.AvailableImages.Add(Key, New ReportImage(ImageType, ImageName, ImageFromTemplate, Nothing))
		Else
			' The comma list is parsed back into bytes: "66,77,0" gives {66, 77, 0}. A value above
			' 255 or a non-number fails to convert.
			Dim workarray() As String = ImageBinary.Split(","c)
			Dim ImageArray(workarray.Length - 1) As Byte
			For Ptr As Integer = 0 To workarray.Length - 1
				ImageArray(Ptr) = CType(workarray(Ptr), Byte)
			Next
			InsightReportDesign.PrimaryReport.AvailableImages.Add(Key, New ReportImage(ImageType, ImageName, ImageFromTemplate, ImageArray))

		End If
		Reader.MoveToElement()

	End Sub

	Private Sub ReadSQLAttributes(ByVal Reader As XmlReader, ByVal InsightReportDesign As InsightReport)

		While Reader.MoveToNextAttribute()
			Select Case Reader.Name.ToLower
				Case "text"
					InsightReportDesign.SQL = Reader.Value

			End Select
		End While
		Reader.MoveToElement()

	End Sub


	''' <summary>
	''' The document key defaults to the report's name, which is already set because root attributes
	''' are read first; an explicit attribute overrides it, and older attribute names are accepted.
	''' </summary>
	Private Sub ReadPublishAttributes(ByVal Reader As XmlReader, ByVal InsightReportDesign As InsightReport)

		InsightReportDesign.PublishDocumentKey = InsightReportDesign.Name
		While Reader.MoveToNextAttribute()
			Select Case Reader.Name.ToLower
				Case "publishuseridcolumn", "publishcontactidcolumn"
					InsightReportDesign.PublishContactIDColumn = Reader.Value
				Case "publishemailcolumn"
					InsightReportDesign.PublishEmailColumn = Reader.Value
				Case "publishsmscolumn"
					InsightReportDesign.PublishSMSColumn = Reader.Value
				Case "publishdocumentkey"
					InsightReportDesign.PublishDocumentKey = Reader.Value
				Case "publishdocumentcontacttype", "publishusertype"
					InsightReportDesign.asReport.PublishDocumentContactType = Reader.Value
			End Select
		End While
		Reader.MoveToElement()

	End Sub

	''' <summary>
	''' Attaches one formula from the Formulas block. Targets are tried in order, each only if
	''' nothing earlier matched: a local field definition, which is turned into a formula field; a
	''' named formula field (only when PropertyName is empty); an area; a sub-area; and finally a
	''' display object. The type name narrows each search, and when it is empty every search may
	''' run.
	''' </summary>
	Private Sub ReadFormula(ByVal Reader As XmlReader, ByVal InsightReportDesign As InsightReportBase)

		Dim ElementName As String = ""
		Dim PropertyName As String = ""
		Dim DefaultValue As Object = Nothing
		Dim Formula As String = ""
		Dim TypeName As String = ""

		While Reader.MoveToNextAttribute()
			Select Case Reader.Name.ToLower
				Case "reportelementname", "formulaname"
					ElementName = Reader.Value
				Case "reportelementtype"
					TypeName = Reader.Value

				Case "propertyname"
					PropertyName = Reader.Value
				Case "default"
					DefaultValue = Reader.Value
			End Select
		End While


		' Read moves from the element onto its CDATA node, whose Value is the formula text.
		Reader.Read()
		Formula = Reader.Value

		Dim Found As Boolean = False

		If InsightReportDesign.isReport Then
			If TypeName = "" Or TypeName = "Tortenix.Insight.LocalField" Then
				For Each key In InsightReportDesign.asReport.LocalFieldDefinitions.Keys
					If ElementName = key Then
						Found = True
						Dim FormulaFieldDefinition As FormulaFieldDefinition = New FormulaFieldDefinition(InsightReportDesign.asReport.LocalFieldDefinitions(key).DataType, Formula)
						' The loop is left right after Remove, so the key enumeration never
						' resumes over the changed collection.
						InsightReportDesign.asReport.LocalFieldDefinitions.Remove(key)
						InsightReportDesign.FormulaFieldDefinitions.Add(key, FormulaFieldDefinition)
						Exit For
					End If
				Next
			End If
		End If

		If TypeName = "" Or TypeName = "Tortenix.Insight.BaseFormula" Then
			If Not Found And PropertyName = "" Then
				For Each key In InsightReportDesign.FormulaFieldDefinitions.Keys
					If ElementName = key Then
						InsightReportDesign.FormulaFieldDefinitions(key).Formula = Formula
						Found = True
						Exit For
					End If
				Next
			End If
		End If

		' The hard-coded type-name strings are checked alongside the names of the current types,
		' so both forms of ReportElementType reach the area search.
		If Not Found AndAlso (TypeName = "" Or TypeName = "Tortenix.Insight.AreaBase" Or TypeName = "Tortenix.Insight.Detail" Or TypeName = "Tortenix.Insight.Footer" Or TypeName = "Tortenix.Insight.Header" Or TypeName = GetType(AreaBase).ToString Or TypeName = GetType(Detail).ToString Or TypeName = GetType(Footer).ToString Or TypeName = GetType(Header).ToString) Then
			Dim AreaBase = InsightFunctions.FindArea(InsightReportDesign, ElementName)
			If AreaBase IsNot Nothing Then
				Dim my_info As PropertyInfo() = GetType(AreaBase).GetProperties()

				For Ptr As Integer = 0 To my_info.Length - 1
					Dim pi As PropertyInfo = my_info(Ptr)
					If PropertyName = pi.Name Then
						Dim Ret As Type = pi.PropertyType
						' The property is replaced with a new formula that carries the default and
						' the text; a Boolean default comes from "True" or "False", and a missing
						' default converts to False.
						If pi.PropertyType.BaseType Is GetType(BaseFormula) Then
							If pi.PropertyType Is GetType(BooleanFormula) Then
								GetType(AreaBase).GetProperty(pi.Name).SetValue(AreaBase, New BooleanFormula(AreaBase, PropertyName, CType(DefaultValue, Boolean), Formula), Nothing)
							Else
								GetType(AreaBase).GetProperty(pi.Name).SetValue(AreaBase, New BaseFormula(AreaBase, PropertyName, pi.PropertyType, DefaultValue, Formula), Nothing)

							End If
						End If
						' Found is set once the property name matches, even if that property is
						' not a formula, which stops the searches that would follow.
						Found = True
						Exit For
					End If
				Next
			End If
		End If

		If Not Found AndAlso (TypeName = "" Or TypeName = "Tortenix.Insight.SubArea" Or TypeName = GetType(SubArea).ToString) Then
			Dim SubArea = InsightFunctions.FindSubArea(InsightReportDesign, ElementName)
			If SubArea IsNot Nothing Then
				Dim my_info As PropertyInfo() = GetType(SubArea).GetProperties()
				For Ptr As Integer = 0 To my_info.Length - 1
					Dim pi As PropertyInfo = my_info(Ptr)
					If PropertyName = pi.Name Then
						Dim Ret As Type = pi.PropertyType
						If pi.PropertyType.BaseType Is GetType(BaseFormula) Then
							If pi.PropertyType Is GetType(BooleanFormula) Then
								GetType(SubArea).GetProperty(pi.Name).SetValue(SubArea, New BooleanFormula(SubArea, PropertyName, CType(DefaultValue, Boolean), Formula), Nothing)
							Else
								GetType(SubArea).GetProperty(pi.Name).SetValue(SubArea, New BaseFormula(SubArea, PropertyName, pi.PropertyType, DefaultValue, Formula), Nothing)
							End If

						End If
						Found = True
						Exit For
					End If
				Next
			End If
		End If

		If Not Found Then
			Dim DisplayObject = InsightFunctions.FindDisplayObject(InsightReportDesign, ElementName)
			Dim my_info As PropertyInfo() = GetType(DisplayObject).GetProperties()

			For Ptr As Integer = 0 To my_info.Length - 1
				Dim pi As PropertyInfo = my_info(Ptr)
				If PropertyName = pi.Name Then
					Dim Ret As Type = pi.PropertyType
					If pi.PropertyType.BaseType Is GetType(BaseFormula) Then
						If pi.PropertyType Is GetType(BooleanFormula) Then
							GetType(DisplayObject).GetProperty(pi.Name).SetValue(DisplayObject, New BooleanFormula(DisplayObject, PropertyName, CType(DefaultValue, Boolean), Formula), Nothing)
						ElseIf pi.PropertyType Is GetType(PropertyFormula) Then
							' Property formulas take their default as a string rather than a
							' Boolean.
							GetType(DisplayObject).GetProperty(pi.Name).SetValue(DisplayObject, New PropertyFormula(DisplayObject, PropertyName, CType(DefaultValue, String), Formula), Nothing)
						Else
							GetType(DisplayObject).GetProperty(pi.Name).SetValue(DisplayObject, New BaseFormula(DisplayObject, PropertyName, pi.PropertyType, DefaultValue, Formula), Nothing)
						End If
					End If
					Exit For
				End If
			Next

		End If

		Reader.MoveToElement()

	End Sub
	''' <summary>
	''' Splits at the first dot: "Orders.Date" gives table "Orders" and column "Date", "a.b.c" gives
	''' "a" and "b.c", and "Date" gives an empty table and column "Date".
	''' </summary>
	Private Sub ReadOrderByAttributes(ByVal Reader As XmlReader, ByVal InsightReportDesign As InsightReportBase)
		While Reader.MoveToNextAttribute()
			Select Case Reader.Name.ToLower
				Case "datacolumn"
					Dim dot_position As Integer = Reader.Value.IndexOf(".")
					If dot_position >= 0 Then
						InsightReportDesign.OrderBy.Add(New TableColumnPair(Reader.Value.Substring(0, dot_position), Reader.Value.Substring(dot_position + 1)))
					Else
						InsightReportDesign.OrderBy.Add(New TableColumnPair("", Reader.Value))
					End If

			End Select
		End While
		Reader.MoveToElement()

	End Sub

End Class
