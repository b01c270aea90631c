Imports System.IO
Imports System.Printing
Imports System.Windows
Imports System.Windows.Media
Imports System.Xml

Friend Class ReportSerialiser

    ''' <summary>
    ''' Decides whether SerializeReport writes the Images element. Each save entry point sets it
    ''' before writing, and it stays in force for the whole recursive write, including subreports
    ''' nested inside the design.
    ''' </summary>
    Private SerialiseImages As Boolean
    ''' <summary>
    ''' Format version of the definition being read. It starts at 1, so a root with no
    ''' DefinitionXMLVersion attribute takes every compatibility branch. As instance state it keeps
    ''' the last value read if the same instance loads another design whose root lacks the
    ''' attribute. Subreport elements carry no version of their own and are read under the version
    ''' of the enclosing report.
    ''' </summary>
    Private DefinitionXMLVersion As Short = 1

    ''' <summary>
    ''' Counter for the names of subareas this reader creates: the first becomes SubArea_1001, the
    ''' next SubArea_1002, and so on, each use being followed by an increment. Because it lives on
    ''' the instance, names created by one serialiser do not repeat while it is in use.
    ''' </summary>
    Private NextSubAreaID As Integer = 1001

    ''' <summary>
    ''' Version written on every report and template root. Readers test the loaded version against
    ''' 3, 4, 5, 7 and 8, so a definition saved with 8 skips every conversion, while one saved with
    ''' 2 goes through all of them.
    ''' </summary>
    Const CurDefinitionXMLVersion As Short = 8

    Sub New()

    End Sub

#Region "Save Design"

    ''' <summary>
    ''' Builds the definition in memory and returns the XML as bytes, with embedded images always
    ''' included. The XmlWriter is created over a Stream, so the bytes use the settings' default
    ''' UTF-8 encoding and begin with an XML declaration. The root is Template for templates and
    ''' Report for everything else.
    ''' </summary>
    Friend Function SerialiseCustomDefinition(ByVal FileName As String, ByVal InsightReportDesign As InsightReportBase) As Byte()
        SerialiseImages = True

        Dim writerSettings As XmlWriterSettings = New XmlWriterSettings()
        writerSettings.Indent = True
        ' Four-space indentation only affects how the text looks; both readers created in this
        ' class set IgnoreWhitespace, so the indentation is never treated as content when the
        ' definition is loaded again.
        writerSettings.IndentChars = ("    ")

        Dim writer As XmlWriter
        Dim txtMemoryStream As System.IO.Stream
        txtMemoryStream = New MemoryStream

        writer = XmlWriter.Create(txtMemoryStream, writerSettings)

        If TypeOf InsightReportDesign Is InsightReportTemplate Then
            writer.WriteStartElement("Template")
        Else
            writer.WriteStartElement("Report")
        End If

        ' SerializeReport writes attributes onto the root opened just above, so nothing else may
        ' be written between the two calls; XmlWriter accepts attributes only before an element's
        ' first child.
        SerializeReport(writer, InsightReportDesign)

        ' WriteFullEndElement always produces a separate closing tag, even if the root were to end
        ' up with no content.
        writer.WriteFullEndElement()

        writer.Flush()
        ' Closing flushes everything into the MemoryStream; ToArray then copies the whole buffer
        ' regardless of the stream's current position.
        writer.Close()

        With CType(txtMemoryStream, MemoryStream)
            Return .ToArray
        End With
    End Function

    ''' <summary>
    ''' Saves the definition to the named file, or, when the name is empty, writes it into a string
    ''' and puts that text on the clipboard. Images are always embedded. Either way, the root
    ''' element and body come from the same SerializeReport path as the other save methods.
    ''' </summary>
    Friend Sub SaveDesign(ByVal FileName As String, ByVal InsightReportDesign As InsightReportBase)
        SerialiseImages = True

        Dim writerSettings As XmlWriterSettings = New XmlWriterSettings()
        writerSettings.Indent = True
        writerSettings.IndentChars = ("    ")

        Dim writer As XmlWriter

        Dim txtStringWriter As System.IO.StringWriter = Nothing
        ' The StringWriter is kept in a variable so its text can still be read after the XmlWriter
        ' has been closed; in the file case it stays Nothing and is never touched.
        If FileName = "" Then
            txtStringWriter = New System.IO.StringWriter
            writer = XmlWriter.Create(txtStringWriter, writerSettings)
        Else
            writer = XmlWriter.Create(FileName, writerSettings)
        End If

        If TypeOf InsightReportDesign Is InsightReportTemplate Then
            writer.WriteStartElement("Template")
        Else
            writer.WriteStartElement("Report")
        End If

        ' If writing the body throws, the writer is closed before the exception is rethrown, which
        ' releases the file opened by XmlWriter.Create; whatever was written up to that point
        ' stays in the file.
        Try
            SerializeReport(writer, InsightReportDesign)
        Catch
            writer.Close()
            Throw
        End Try

        writer.WriteEndElement()

        writer.Flush()
        writer.Close()

        If FileName = "" Then
            ' Windows Forms clipboard calls must run on a single-threaded apartment thread. This
            ' overload of SetDataObject does not ask for the data to be kept after the application
            ' exits.
            System.Windows.Forms.Clipboard.SetDataObject(txtStringWriter.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Returns the definition as text. The parameter has the same name as the field, so Me. is
    ''' needed to store it where SerializeReport reads it; passing False leaves out the Images
    ''' element. Because the writer targets a StringWriter, the XML declaration names UTF-16 as the
    ''' encoding, which matches the bytes ReadFromUndoList produces with Encoding.Unicode.
    ''' </summary>
    Friend Function SaveDesignAsString(ByVal InsightReportDesign As InsightReportBase, ByVal SerialiseImages As Boolean) As String
        Me.SerialiseImages = SerialiseImages

        Dim writerSettings As XmlWriterSettings = New XmlWriterSettings()
        writerSettings.Indent = True
        writerSettings.IndentChars = ("    ")

        Dim writer As XmlWriter

        Dim txtStringWriter As System.IO.StringWriter = Nothing
        txtStringWriter = New System.IO.StringWriter
        writer = XmlWriter.Create(txtStringWriter, writerSettings)

        If TypeOf InsightReportDesign Is InsightReportTemplate Then
            writer.WriteStartElement("Template")
        Else
            writer.WriteStartElement("Report")
        End If

        SerializeReport(writer, InsightReportDesign)

        writer.WriteEndElement()

        writer.Flush()
        writer.Close()


        Return txtStringWriter.ToString
    End Function


    ''' <summary>
    ''' Writes the body of one design onto the element its caller has just opened. Report-level
    ''' attributes come first, then child elements for the connection, SQL, publishing, images and
    ''' definitions, then the area tree and the Formulas element. It is also called recursively for
    ''' each subreport; for a design that is neither a report nor a template, the report and
    ''' template blocks are skipped, so no name, version, page settings or page areas are written.
    ''' All attributes for a level have to be written before its first child element, which fixes
    ''' the order of the sections below.
    ''' </summary>
    Private Sub SerializeReport(ByVal writer As Xml.XmlWriter, ByVal InsightReportDesign As InsightReportBase)

        ' Name and format version are written only for a full report or template;
        ' ReadReportAttributes picks the version up from this attribute.
        If InsightReportDesign.isReportOrTemplate Then

            writer.WriteAttributeString("Name", InsightReportDesign.Name)
            ' Numeric and Boolean values here and below are passed straight to
            ' WriteAttributeString, so Visual Basic turns them into text with its implicit
            ' conversion, which follows the current culture; the readers convert the text back the
            ' same way. For example, under a culture that uses a decimal point, a margin of 1.5 is
            ' written as 1.5.
            writer.WriteAttributeString("DefinitionXMLVersion", CurDefinitionXMLVersion)
        End If

        writer.WriteAttributeString("TopMargin", InsightReportDesign.TopMargin)
        writer.WriteAttributeString("BottomMargin", InsightReportDesign.BottomMargin)
        writer.WriteAttributeString("LeftMargin", InsightReportDesign.LeftMargin)
        writer.WriteAttributeString("RightMargin", InsightReportDesign.RightMargin)
        ' For a solid brush the text holds only its color, in the #AARRGGBB form that
        ' ColorConverter parses on reading, so the brush opacity is written as a separate
        ' attribute.
        writer.WriteAttributeString("Background", InsightReportDesign.Background.ToString)
        writer.WriteAttributeString("BackgroundOpacity", InsightReportDesign.Background.Opacity)

        ' The reader expects a number here and restores it with CInt followed by a cast to the
        ' border enumeration, which is what implicit conversion of an enumeration value produces.
        writer.WriteAttributeString("PageBorder", InsightReportDesign.PageBorder)
        writer.WriteAttributeString("PageBorderStroke", InsightReportDesign.PageBorderStroke.ToString)

        If InsightReportDesign.isReportOrTemplate Then
            writer.WriteAttributeString("PageSizeName", InsightReportDesign.asReportShared.PageSizeName)
            ' Custom width and height are saved only when the page size name is the custom one;
            ' for any named size they are left out, and reading leaves those two properties
            ' untouched.
            If InsightReportDesign.asReportShared.PageSizeName = "PageSize_Custom" Then
                writer.WriteAttributeString("CustomPageWidth", InsightReportDesign.asReportShared.CustomPageWidth)
                writer.WriteAttributeString("CustomPageHeight", InsightReportDesign.asReportShared.CustomPageHeight)

            End If
            ' ToString gives Portrait or Landscape; the reader compares with the exact text
            ' Portrait and treats any other value as Landscape.
            writer.WriteAttributeString("PageOrientation", InsightReportDesign.asReportShared.PageOrientation.ToString)
            writer.WriteAttributeString("Watermark", InsightReportDesign.asReportShared.Watermark)
            ' As with PageBorder, the reader expects a number and converts it with CInt before
            ' casting to the layout enumeration.
            writer.WriteAttributeString("ReportLayoutType", InsightReportDesign.asReportShared.ReportLayoutType)

            writer.WriteAttributeString("VersionMajor", InsightReportDesign.asReportShared.VersionMajor)
            writer.WriteAttributeString("VersionMinor", InsightReportDesign.asReportShared.VersionMinor)
        End If

        writer.WriteAttributeString("DataMember", InsightReportDesign.DataMember)

        'Local report properties
        If InsightReportDesign.isReport Then
            ' The template is saved by name only; loading resolves that name to a file through
            ' OpenTemplateDesign, after the report body has been read.
            writer.WriteAttributeString("Template", InsightReportDesign.asReport.Template)
            writer.WriteAttributeString("SectionPerRecord", InsightReportDesign.asReport.SectionPerRecord.ToString)
            writer.WriteAttributeString("SectionBandColumn", InsightReportDesign.asReport.SectionBandColumn)
            writer.WriteAttributeString("SectionBandDescriptionColumn", InsightReportDesign.asReport.SectionBandDescriptionColumn)
            writer.WriteAttributeString("IncludeReportName", InsightReportDesign.asReport.IncludeReportName)

            ' The connection writes itself, after every report attribute, because once it writes
            ' any content no more attributes can be added to this element. On reading, a
            ' connection element is passed to a new connection object built from the reader.
            If Not InsightReportDesign.asReport.Connection Is Nothing Then
                InsightReportDesign.asReport.Connection.WriteConnection(writer)
            End If

            ' An empty SQL string produces no element. The reader accepts the query both from this
            ' child element and from an sql attribute on the root.
            If InsightReportDesign.asReport.SQL <> "" Then
                writer.WriteStartElement("SQL")
                writer.WriteAttributeString("Text", InsightReportDesign.asReport.SQL)
                writer.WriteEndElement()
            End If

            ' Publishing settings are always written for a report, even when they are all empty.
            ' On reading, PublishDocumentKey first takes the report name and is overwritten only
            ' if the attribute is present.
            writer.WriteStartElement("Publish")
            writer.WriteAttributeString("PublishContactIDColumn", InsightReportDesign.asReport.PublishContactIDColumn)
            writer.WriteAttributeString("PublishEmailColumn", InsightReportDesign.asReport.PublishEmailColumn)
            writer.WriteAttributeString("PublishSMSColumn", InsightReportDesign.asReport.PublishSMSColumn)
            writer.WriteAttributeString("PublishDocumentContactType", InsightReportDesign.asReport.PublishDocumentContactType)
            writer.WriteAttributeString("PublishDocumentKey", InsightReportDesign.asReport.PublishDocumentKey)
            writer.WriteEndElement()
        End If

        ' Images belong to the top-level report or template only, and are skipped when the current
        ' save asked for no images. Entries whose ImageFromTemplate flag is set are not written.
        ' ReadImages sets that flag for images read from a report's template, so they are loaded
        ' again from the template rather than stored twice.
        If SerialiseImages AndAlso InsightReportDesign.isReportOrTemplate Then
            ' No Images element is produced when the collection is empty.
            If InsightReportDesign.asReportShared.AvailableImages.Count <> 0 Then
                writer.WriteStartElement("Images")
                Dim Key As String
                For Each Key In InsightReportDesign.asReportShared.AvailableImages.Keys
                    If Not InsightReportDesign.asReportShared.AvailableImages(Key).ImageFromTemplate Then
                        writer.WriteStartElement("Image")
                        writer.WriteAttributeString("Key", Key)
                        writer.WriteAttributeString("ImageName", InsightReportDesign.asReportShared.AvailableImages(Key).ImageName)
                        writer.WriteAttributeString("Imagetype", InsightReportDesign.asReportShared.AvailableImages(Key).ImageType.ToString)
                        If Not InsightReportDesign.asReportShared.AvailableImages(Key).ImageArray Is Nothing Then
                            ' The bytes are stored as decimal numbers joined by commas, with no
                            ' comma after the last one; for bytes 1, 2 and 255 the attribute reads
                            ' 1,2,255. ReadImages splits on the commas and converts each part with
                            ' CByte.
                            Dim ImageString As New System.Text.StringBuilder()

                            Dim I As Integer
                            ' The loop stops one short of the end so that the final byte, appended
                            ' below, gets no trailing comma.
                            For I = 0 To InsightReportDesign.asReportShared.AvailableImages(Key).ImageArray.Length - 2
                                ImageString.Append(CStr(InsightReportDesign.asReportShared.AvailableImages(Key).ImageArray(I)))
                                ImageString.Append(",")
                            Next
                            ImageString.Append(CStr(InsightReportDesign.asReportShared.AvailableImages(Key).ImageArray(InsightReportDesign.asReportShared.AvailableImages(Key).ImageArray.Length - 1)))


                            writer.WriteAttributeString("ImageBinary", ImageString.ToString)
                        End If
                        writer.WriteEndElement()
                    End If

                Next
                writer.WriteEndElement()
            End If
        End If

        'Local Report Elements
        If InsightReportDesign.isSubReport Then
            ' This attribute comes after the Images block. Every block above that opens a child
            ' element applies only to reports and templates, so for a design that is neither, no
            ' child element has been started yet and the value is still accepted as an attribute
            ' of the SubReport element.
            writer.WriteAttributeString("LinkFilter", InsightReportDesign.asSubReport.LinkFilter)
        End If

        ' Local field definitions exist only on full reports. The type is stored by its full name
        ' and the value by ToString. When reading, an empty value becomes 0 for Decimal and an
        ' empty string for String, and stays Nothing for other types.
        If InsightReportDesign.isReport AndAlso InsightReportDesign.asReport.LocalFieldDefinitions.Count <> 0 Then
            writer.WriteStartElement("LocalFieldDefinitions")
            Dim Key As String
            For Each Key In InsightReportDesign.asReport.LocalFieldDefinitions.Keys
                writer.WriteStartElement("LocalFieldDefinition")
                writer.WriteAttributeString("Name", Key)
                ' Type.ToString gives the full name, such as System.Decimal, which Type.GetType
                ' resolves again on reading for types in the core library.
                writer.WriteAttributeString("DataType", InsightReportDesign.asReport.LocalFieldDefinitions(Key).DataType.ToString)
                writer.WriteAttributeString("DataValue", InsightReportDesign.asReport.LocalFieldDefinitions(Key).DataValue.ToString)
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()
        End If

        ' Only names and types are written here. The formula text of each definition goes later
        ' into the Formulas element, with no property name, and ReadFormula joins the two by name.
        If InsightReportDesign.FormulaFieldDefinitions.Count <> 0 Then
            writer.WriteStartElement("FormulaFieldDefinitions")
            Dim Key As String
            For Each Key In InsightReportDesign.FormulaFieldDefinitions.Keys
                writer.WriteStartElement("FormulaFieldDefinition")
                writer.WriteAttributeString("Name", Key)
                writer.WriteAttributeString("DataType", InsightReportDesign.FormulaFieldDefinitions(Key).DataType.ToString)
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()
        End If

        ' Areas are written in page order: page header, header, first detail, band chain, footer,
        ' page footer. Only the first entry of Details and of ChildBands is written. Deeper levels
        ' come from SerializeBand calling itself for each band's first child band, so the file
        ' holds a single chain of nested bands.
        If InsightReportDesign.isReportOrTemplate Then SerializeAreaBase(writer, "PageHeader", InsightReportDesign.asReportShared.PageHeader)
        SerializeAreaBase(writer, "Header", InsightReportDesign.Header)

        If InsightReportDesign.Details.Count <> 0 Then SerializeAreaBase(writer, "Detail", InsightReportDesign.Details.Item(0))
        If InsightReportDesign.ChildBands.Count <> 0 Then SerializeBand(writer, "Band", InsightReportDesign.ChildBands.Item(0))

        SerializeAreaBase(writer, "Footer", InsightReportDesign.Footer)
        If InsightReportDesign.isReportOrTemplate Then SerializeAreaBase(writer, "PageFooter", InsightReportDesign.asReportShared.PageFooter)

        ' Formulas must come after every area, because ReadFormula finds its target areas,
        ' subareas and display objects by name, and those exist only once the areas above have
        ' been read.
        SerializeReportFormula(writer, InsightReportDesign)

        ' Each sort column is written as table.column, or as the bare column when there is no
        ' table name; ReadOrderByAttributes splits the text again at its first dot.
        If InsightReportDesign.OrderBy.Count <> 0 Then
            writer.WriteStartElement("OrderBy")
            For Each OrderBy In InsightReportDesign.OrderBy
                writer.WriteStartElement("OrderByColumn")
                If OrderBy.TableName <> "" Then
                    writer.WriteAttributeString("DataColumn", OrderBy.TableName & "." & OrderBy.ColumnName)
                Else
                    writer.WriteAttributeString("DataColumn", OrderBy.ColumnName)
                End If
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()
        End If

    End Sub


    ''' <summary>
    ''' Writes one band element with its settings and its own header, first detail, first child band
    ''' and footer. It recurses into the child band, so the nesting in the file follows the chain of
    ''' bands. All attributes are written before the first area element for the same reason as in
    ''' SerializeReport.
    ''' </summary>
    Private Sub SerializeBand(ByVal writer As XmlWriter, ByVal PropertyName As String, ByVal Band As Band)
        writer.WriteStartElement(PropertyName)
        writer.WriteAttributeString("Name", Band.Name)
        writer.WriteAttributeString("BandDataColumn", Band.BandDataColumn)

        writer.WriteAttributeString("NewPage", Band.NewPage)
        writer.WriteAttributeString("KeepTogether", Band.KeepTogether)
        ' GroupBy and OrderBy are formula objects saved through their text form. When the reader
        ' sees formula as the GroupBy value it makes a formula with default True, and the
        ' expression is attached later by ReadFormula from the Formulas element.
        writer.WriteAttributeString("GroupBy", Band.GroupBy.ToString)
        writer.WriteAttributeString("OrderBy", Band.OrderBy.ToString)


        SerializeAreaBase(writer, "Header", Band.Header)

        If Band.Details.Count <> 0 Then SerializeAreaBase(writer, "Detail", Band.Details.Item(0))
        If Band.ChildBands.Count <> 0 Then SerializeBand(writer, "Band", Band.ChildBands.Item(0))

        SerializeAreaBase(writer, "Footer", Band.Footer)

        writer.WriteEndElement()

    End Sub


    ''' <summary>
    ''' Writes one area element, named by the caller as Header, Detail, Footer, PageHeader or
    ''' PageFooter, with its settings and one SubArea element per subarea. The runtime type of the
    ''' area selects the extra attributes. The reader casts the area according to the attribute
    ''' name, so detailwidth, bottomofpage and repeatonpagebreak must appear only on the matching
    ''' kind of area. Readers lowercase attribute names before comparing, so the lower-case spelling
    ''' here makes no difference.
    ''' </summary>
    Private Sub SerializeAreaBase(ByVal writer As XmlWriter, ByVal PropertyName As String, ByVal AreaBase As AreaBase)
        writer.WriteStartElement(PropertyName)

        writer.WriteAttributeString("Visible", AreaBase.Visible.ToString)
        writer.WriteAttributeString("HeightCanGrow", AreaBase.HeightCanGrow)
        writer.WriteAttributeString("keeptogether", AreaBase.KeepTogether)

        If TypeOf AreaBase Is Detail Then writer.WriteAttributeString("detailwidth", DirectCast(AreaBase, Detail).DetailWidth)
        If TypeOf AreaBase Is Footer Then writer.WriteAttributeString("bottomofpage", DirectCast(AreaBase, Footer).BottomOfPage)
        If TypeOf AreaBase Is Header Then writer.WriteAttributeString("repeatonpagebreak", DirectCast(AreaBase, Header).RepeatOnPageBreak)

        Dim SubArea As SubArea
        For Each SubArea In AreaBase.SubAreas
            SerializeSubArea(writer, SubArea)
        Next

        writer.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Writes one subarea with its settings and the display objects it holds. Visible and NewPage
    ''' are formula objects written through their text. On reading, the text formula creates a
    ''' formula whose default is True and whose expression arrives from the Formulas element.
    ''' </summary>
    Private Sub SerializeSubArea(ByVal writer As XmlWriter, ByVal SubArea As SubArea)
        writer.WriteStartElement("SubArea")

        writer.WriteAttributeString("Name", SubArea.Name)
        writer.WriteAttributeString("Visible", SubArea.Visible.ToString)
        writer.WriteAttributeString("HeightCanGrow", SubArea.HeightCanGrow)
        writer.WriteAttributeString("KeepTogether", SubArea.KeepTogether)
        writer.WriteAttributeString("Height", SubArea.Height)
        writer.WriteAttributeString("NewPage", SubArea.NewPage.ToString)

        SerialiseDisplayObjects(writer, SubArea.DisplayObjects)

        writer.WriteEndElement()
    End Sub


    ''' <summary>
    ''' Writes one DisplayObject element per object, with position and size common to all. After
    ''' these comes either a nested SubReport element, or the common appearance attributes followed
    ''' by a child element named after the object's type. The type readers call Reader.Read on the
    ''' DisplayObject element to step onto its first child, so the type element has to be the first
    ''' node inside DisplayObject. Name is written before DisplayObjectType; the reader relies on
    ''' that order when it remaps pre-version-3 fields by name.
    ''' </summary>
    Private Sub SerialiseDisplayObjects(ByVal writer As XmlWriter, ByVal DisplayObjects As List(Of DisplayObject))

        Dim DisplayObject As DisplayObject

        For Each DisplayObject In DisplayObjects
            writer.WriteStartElement("DisplayObject")

            writer.WriteAttributeString("Name", DisplayObject.Name)
            writer.WriteAttributeString("Width", DisplayObject.Width)
            writer.WriteAttributeString("Height", DisplayObject.Height)
            writer.WriteAttributeString("HorizOffset", DisplayObject.HorizOffset)
            writer.WriteAttributeString("VertOffset", DisplayObject.VertOffset)

            Select Case DisplayObject.DisplayObjectType
                ' For a subreport, Visible sits on the DisplayObject element itself, while fields
                ' and form controls write Visible inside their type element through
                ' SerializeBaseField. The reader uses a visible attribute on DisplayObject only
                ' for subreports.
                Case DisplayObjectTypeEnum.SubReport
                    'Special subReport Properties
                    writer.WriteAttributeString("Visible", DisplayObject.Visible.ToString)
                    writer.WriteAttributeString("DisplayObjectType", "SubReport")

                    writer.WriteStartElement("SubReport")

                    ' The nested design is written by SerializeReport itself, so it can contain
                    ' further subreports to any depth.
                    SerializeReport(writer, DirectCast(CType(DisplayObject, SubReport).InsightSubReport, InsightReportBase))


                    writer.WriteEndElement()


                Case Else
                    'Common display Objects
                    writer.WriteAttributeString("HorizontalAlignment", DisplayObject.HorizontalAlignment)
                    ' The reader assigns both alignment texts straight to alignment enumeration
                    ' variables, so it expects the number that implicit conversion of an
                    ' enumeration produces.
                    writer.WriteAttributeString("VerticalAlignment", DisplayObject.VerticalAlignment)

                    writer.WriteAttributeString("Background", DisplayObject.Background.ToString)
                    writer.WriteAttributeString("BackgroundOpacity", DisplayObject.Background.Opacity)

                    writer.WriteAttributeString("Foreground", DisplayObject.Foreground.ToString)
                    writer.WriteAttributeString("ForegroundOpacity", DisplayObject.Foreground.Opacity)

                    ' This is the object's own opacity; when the attribute is missing, the reader
                    ' leaves it at 0.
                    writer.WriteAttributeString("Opacity", DisplayObject.Opacity)

                    ' Each DisplayObjectType text must match a name that
                    ' ReadDisplayObjectAttributes compares in lower case, such as datafield or
                    ' formcontrol.
                    Select Case DisplayObject.DisplayObjectType
                        Case DisplayObjectTypeEnum.DataField
                            writer.WriteAttributeString("DisplayObjectType", "DataField")
                            SerializeDataField(writer, DirectCast(DisplayObject, DataField))
                        Case DisplayObjectTypeEnum.LocalField
                            writer.WriteAttributeString("DisplayObjectType", "LocalField")
                            SerializeLocalField(writer, DirectCast(DisplayObject, LocalField))
                        Case DisplayObjectTypeEnum.FormulaField
                            writer.WriteAttributeString("DisplayObjectType", "FormulaField")
                            SerializeFormulaField(writer, DirectCast(DisplayObject, FormulaField))
                        Case DisplayObjectTypeEnum.TextField
                            writer.WriteAttributeString("DisplayObjectType", "TextField")
                            SerializeTextField(writer, DirectCast(DisplayObject, TextField))
                        Case DisplayObjectTypeEnum.SpecialField
                            writer.WriteAttributeString("DisplayObjectType", "SpecialField")
                            SerializeSpecialField(writer, DirectCast(DisplayObject, SpecialField))
                        Case DisplayObjectTypeEnum.SummaryField
                            writer.WriteAttributeString("DisplayObjectType", "SummaryField")
                            SerializeSummaryField(writer, DirectCast(DisplayObject, SummaryField))
                        Case DisplayObjectTypeEnum.FormControl
                            writer.WriteAttributeString("DisplayObjectType", "FormControl")
                            SerializeFormControl(writer, DirectCast(DisplayObject, BasicFormControl))
                        Case DisplayObjectTypeEnum.Shape
                            writer.WriteAttributeString("DisplayObjectType", "Shape")
                            SerializeShape(writer, DirectCast(DisplayObject, BasicShape))
                        Case DisplayObjectTypeEnum.Image
                            writer.WriteAttributeString("DisplayObjectType", "Image")
                            SerializeImage(writer, DirectCast(DisplayObject, ImageDisplay))

                    End Select
            End Select

            writer.WriteEndElement()

        Next
    End Sub

    ''' <summary>
    ''' Like each of the type writers below, opens the element named after the type, adds the shared
    ''' field attributes through SerializeBaseField, and then adds the attributes that only this
    ''' type has.
    ''' </summary>
    Private Sub SerializeDataField(ByVal writer As XmlWriter, ByVal FieldData As DataField)
        writer.WriteStartElement("DataField")
        SerializeBaseField(writer, FieldData)
        writer.WriteAttributeString("DataColumn", FieldData.DataColumn)
        writer.WriteEndElement()
    End Sub

    Private Sub SerializeLocalField(ByVal writer As XmlWriter, ByVal LocalField As LocalField)
        writer.WriteStartElement("LocalField")
        SerializeBaseField(writer, LocalField)
        writer.WriteAttributeString("LocalFieldName", LocalField.LocalFieldName)
        writer.WriteEndElement()
    End Sub

    Private Sub SerializeFormulaField(ByVal writer As XmlWriter, ByVal FormulaField As FormulaField)
        writer.WriteStartElement("FormulaField")
        SerializeBaseField(writer, FormulaField)
        writer.WriteAttributeString("FormulaName", FormulaField.FormulaName)
        writer.WriteEndElement()
    End Sub

    Private Sub SerializeTextField(ByVal writer As XmlWriter, ByVal TextField As TextField)
        writer.WriteStartElement("TextField")
        SerializeBaseField(writer, TextField)
        writer.WriteAttributeString("LinkedDetailField", TextField.LinkedDetailField)
        ' EmbeddedDataFields records whether DataValue holds data-field placeholders. Files before
        ' version 3 did not store it, and for them the reader works it out from braces in the
        ' text.
        writer.WriteAttributeString("DataValue", TextField.DataValue)
        writer.WriteAttributeString("EmbeddedDataFields", TextField.EmbeddedDataFields)
        writer.WriteEndElement()
    End Sub

    Private Sub SerializeSpecialField(ByVal writer As XmlWriter, ByVal SpecialField As SpecialField)
        writer.WriteStartElement("SpecialField")
        ' SpecialFieldType is saved by name, for example PageNo or CurrentDate, and the reader
        ' matches those names in lower case. Writing it before the shared attributes has no effect
        ' on reading, because the reader visits every attribute.
        writer.WriteAttributeString("SpecialFieldType", SpecialField.SpecialFieldType.ToString)
        SerializeBaseField(writer, SpecialField)

        writer.WriteEndElement()
    End Sub

    Private Sub SerializeSummaryField(ByVal writer As XmlWriter, ByVal SummaryField As SummaryField)
        writer.WriteStartElement("SummaryField")
        SerializeBaseField(writer, SummaryField)
        ' The summary type is saved by name and read back by matching sum, ave, max, min and count
        ' in lower case. BandName ties the summary to its band; without the attribute, the reader
        ' takes the name of the segment that owns the subarea's area.
        writer.WriteAttributeString("FieldSummaryType", SummaryField.FieldSummaryType.ToString)
        writer.WriteAttributeString("DetailFieldName", SummaryField.DetailFieldName)
        writer.WriteAttributeString("BandName", SummaryField.BandName)
        writer.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Writes one Shape element with the type and the type's own settings, then the subarea name
    ''' and offset where the shape ends.
    ''' </summary>
    Private Sub SerializeShape(ByVal writer As XmlWriter, ByVal Shape As BasicShape)
        writer.WriteStartElement("Shape")
        ' ShapeType comes first, which the reader needs: ReadShapeAttributes hands unknown
        ' attributes to the chart settings only once it has seen shapetype chart, so chart
        ' attributes placed before it would be ignored.
        writer.WriteAttributeString("ShapeType", Shape.ShapeType.ToString)

        Select Case Shape.ShapeType
            Case ShapeTypeEnum.Line
                writer.WriteAttributeString("LineShapeType", CType(Shape, LineShape).LineShapeType.ToString)
            Case ShapeTypeEnum.Rectangle
                writer.WriteAttributeString("RadiusX", CType(Shape, RectangleShape).RadiusX.ToString)
                writer.WriteAttributeString("RadiusY", CType(Shape, RectangleShape).RadiusY.ToString)
            Case ShapeTypeEnum.Chart
                writer.WriteAttributeString("ChartBorder", CType(Shape, ChartShape).ChartBorder.ToString)
                writer.WriteAttributeString("BorderStroke", CType(Shape, ChartShape).BorderStroke.ToString)
                writer.WriteAttributeString("BorderStrokeThickness", CType(Shape, ChartShape).BorderStrokeThickness)

                ' The chart's own settings are written by ChartSetting. On reading, any attribute
                ' ReadShapeAttributes does not know is passed to ChartSetting.ReadAttributes.
                CType(Shape, ChartShape).ChartSetting.Serialise(writer)
        End Select

        ' BottomSubArea names the subarea in which the shape ends, and BottomVertOffset gives the
        ' offset within it. Files before version 7 used older area names, which the reader maps.
        ' Files before version 3 named an area, which is converted to that area's first subarea.
        writer.WriteAttributeString("BottomSubArea", Shape.BottomSubArea)
        writer.WriteAttributeString("BottomVertOffset", Shape.BottomVertOffset)
        writer.WriteEndElement()
    End Sub

    Private Sub SerializeFormControl(ByVal writer As XmlWriter, ByVal FormControl As BasicFormControl)

        writer.WriteStartElement("FormControl")
        ' FormControlType must stay the first attribute: ReadFormControlAttributes reads only the
        ' first attribute to pick the control class, then reads the rest into the created control.
        writer.WriteAttributeString("FormControlType", FormControl.FormControlType.ToString)
        SerializeBaseField(writer, FormControl)

        Select Case FormControl.FormControlType
            Case FormControlTypeEnum.TextBox
                writer.WriteAttributeString("Text", CType(FormControl, TextBoxFormControl).Text)
            Case FormControlTypeEnum.Label
                writer.WriteAttributeString("Text", CType(FormControl, LabelFormControl).Text)
            Case FormControlTypeEnum.DropDown

                ' SelectedValue is written before the DropDownListItems child because no attribute
                ' can be added to an element after a child has been started.
                writer.WriteAttributeString("SelectedValue", CType(FormControl, DropDownFormControl).SelectedValue)
                writer.WriteStartElement("DropDownListItems")
                For Each DropDownItem In CType(FormControl, DropDownFormControl).ValueList
                    writer.WriteStartElement("DropDownListItem")
                    writer.WriteAttributeString("ValueText", DropDownItem.ValueText)
                    writer.WriteAttributeString("DisplayText", DropDownItem.DisplayText)
                    writer.WriteEndElement()
                Next
                writer.WriteEndElement()

            Case FormControlTypeEnum.RadioButton
                ' Values are joined with commas and split on commas when read, so A,B,C comes back
                ' as three values, and a value that itself contains a comma comes back as two.
                writer.WriteAttributeString("ValueList", String.Join(",", CType(FormControl, RadioButtonFormControl).ValueList))
                writer.WriteAttributeString("ValueIndex", CType(FormControl, RadioButtonFormControl).ValueIndex)
            Case FormControlTypeEnum.CheckBox
                writer.WriteAttributeString("Text", CType(FormControl, CheckBoxFormControl).Text)
                ' Checked is a Boolean converted implicitly to True or False, and the reader
                ' converts it back implicitly.
                writer.WriteAttributeString("Checked", CType(FormControl, CheckBoxFormControl).Checked)
        End Select

        writer.WriteEndElement()

    End Sub

    ''' <summary>
    ''' Only the key is stored here; the image bytes are held once in the report's Images element
    ''' under that key, which any number of image objects can name.
    ''' </summary>
    Private Sub SerializeImage(ByVal writer As XmlWriter, ByVal Image As ImageDisplay)
        writer.WriteStartElement("Image")
        writer.WriteAttributeString("ImageKey", Image.ImageKey)
        writer.WriteEndElement()
    End Sub


    ''' <summary>
    ''' Adds the attributes shared by all field and form-control types to the element the caller has
    ''' opened, so it must run before that element gets any child. ReadBaseFieldAttributes reads
    ''' each of these attributes back.
    ''' </summary>
    Private Sub SerializeBaseField(ByVal writer As XmlWriter, ByVal BaseField As BaseField)

        writer.WriteAttributeString("FontFamilyName", BaseField.FontFamilyName)
        writer.WriteAttributeString("FontSize", BaseField.FontSize)
        writer.WriteAttributeString("FontStyle", BaseField.FontStyle.ToString)
        writer.WriteAttributeString("FontWeight", BaseField.FontWeight.ToString)
        writer.WriteAttributeString("TopBorder", BaseField.TopBorder)
        writer.WriteAttributeString("BottomBorder", BaseField.BottomBorder)
        writer.WriteAttributeString("LeftBorder", BaseField.LeftBorder)
        writer.WriteAttributeString("RightBorder", BaseField.RightBorder)
        writer.WriteAttributeString("TextAlignment", BaseField.TextAlignment)
        writer.WriteAttributeString("Format", BaseField.Format)

        writer.WriteAttributeString("BorderStrokeThickness", BaseField.BorderStrokeThickness)
        writer.WriteAttributeString("BorderStroke", BaseField.BorderStroke.ToString)
        writer.WriteAttributeString("BorderStrokeOpacity", BaseField.BorderStroke.Opacity)
        writer.WriteAttributeString("WidthCanGrow", BaseField.WidthCanGrow)
        writer.WriteAttributeString("HeightCanGrow", BaseField.HeightCanGrow)

        ' DataType is saved by its full type name. On reading, the name System.Integer is mapped
        ' to System.Int32, and other names go through Type.GetType.
        writer.WriteAttributeString("DataType", BaseField.DataType.ToString)
        writer.WriteAttributeString("MaxCharacters", BaseField.MaxCharacters)
        writer.WriteAttributeString("MultiLine", BaseField.MultiLine)
        writer.WriteAttributeString("TextDecoration", CByte(BaseField.TextDecoration))
        writer.WriteAttributeString("IsRTF", BaseField.isRTF)
        writer.WriteAttributeString("IsXML", BaseField.isXML)
        ' EvaluateDuring is an enumeration written as its number, and the reader converts the text
        ' straight back. Special fields, and fields in page header and page footer areas, are then
        ' set to WriteReport by the reader regardless of the saved value.
        writer.WriteAttributeString("EvaluateDuring", BaseField.EvaluateDuring)
        ' CShort rounds any fractional angle to the nearest whole number, with ties to even, so
        ' 45.5 is saved as 46 and 44.5 as 44; the reader restores it with CInt.
        writer.WriteAttributeString("Angle", CShort(BaseField.Angle))
        writer.WriteAttributeString("Visible", BaseField.Visible.ToString)
        writer.WriteAttributeString("HideIfDuplicated", BaseField.HideIfDuplicated.ToString)

    End Sub

    ''' <summary>
    ''' Always writes a Formulas element, empty if there is nothing to save. Formula field
    ''' definitions come first, keyed only by name with no property or element type, and ReadFormula
    ''' treats such an entry as the text of a definition. The formulas attached to properties of
    ''' areas, subareas and display objects follow, in the same order as the areas were written.
    ''' </summary>
    Private Sub SerializeReportFormula(ByVal writer As XmlWriter, ByVal InsightReportDesign As InsightReportBase)

        writer.WriteStartElement("Formulas")
        If InsightReportDesign.FormulaFieldDefinitions.Count <> 0 Then
            Dim ElementName As String
            For Each ElementName In InsightReportDesign.FormulaFieldDefinitions.Keys
                'Normal Formula
                writer.WriteStartElement("Formula")

                writer.WriteAttributeString("ReportElementName", ElementName)

                ' CDATA keeps the formula text exactly as typed, including characters such as <
                ' and &, without entity escaping.
                writer.WriteCData(InsightReportDesign.FormulaFieldDefinitions(ElementName).Formula)

                writer.WriteEndElement()
            Next
        End If

        If InsightReportDesign.isReportOrTemplate Then SerializeAreaBaseFormula(writer, InsightReportDesign.asReportShared.PageHeader)
        SerializeAreaBaseFormula(writer, InsightReportDesign.Header)

        If InsightReportDesign.Details.Count <> 0 Then SerializeAreaBaseFormula(writer, InsightReportDesign.Details.Item(0))
        If InsightReportDesign.ChildBands.Count <> 0 Then SerializeBandFormula(writer, InsightReportDesign.ChildBands.Item(0))

        SerializeAreaBaseFormula(writer, InsightReportDesign.Footer)
        If InsightReportDesign.isReportOrTemplate Then SerializeAreaBaseFormula(writer, InsightReportDesign.asReportShared.PageFooter)

        writer.WriteEndElement()
    End Sub

    Private Sub SerializeBandFormula(ByVal writer As XmlWriter, ByVal Band As Band)

        SerializeAreaBaseFormula(writer, Band.Header)

        If Band.Details.Count <> 0 Then SerializeAreaBaseFormula(writer, Band.Details.Item(0))
        If Band.ChildBands.Count <> 0 Then SerializeBandFormula(writer, Band.ChildBands.Item(0))

        SerializeAreaBaseFormula(writer, Band.Footer)

    End Sub


    ''' <summary>
    ''' Writes the non-empty formulas held in properties of one area, then those of its subareas and
    ''' their display objects. The properties come from the AreaBase class itself, not from the
    ''' runtime Header, Detail or Footer class, and only those whose type derives directly from
    ''' BaseFormula qualify. ReadFormula looks properties up on the same classes, so a formula
    ''' property is saved and restored only if it is public on AreaBase, SubArea or DisplayObject.
    ''' </summary>
    Private Sub SerializeAreaBaseFormula(ByVal writer As XmlWriter, ByVal AreaBase As AreaBase)
        Dim Properties As Reflection.PropertyInfo() = GetType(AreaBase).GetProperties()
        Dim count As Integer = 0
        Do While count < Properties.Length
            Dim prop As Reflection.PropertyInfo = Properties(count)
            Dim t As Type = prop.PropertyType
            If prop.PropertyType.BaseType Is GetType(BaseFormula) Then
                Dim Formula As BaseFormula = DirectCast(GetType(AreaBase).GetProperty(prop.Name).GetValue(AreaBase, Nothing), BaseFormula)
                ' Formulas with empty text are skipped; those properties are carried by the
                ' ordinary attributes instead.
                If Formula.FormulaText <> "" Then SerializeFormula(writer, Formula)
            End If
            count += 1
        Loop

        Dim SubArea As SubArea
        For Each SubArea In AreaBase.SubAreas
            SerializeSubFormula(writer, SubArea)
        Next
    End Sub

    ''' <summary>
    ''' The same reflection pass as for areas, over the SubArea class, followed by the display
    ''' objects inside the subarea.
    ''' </summary>
    Private Sub SerializeSubFormula(ByVal writer As XmlWriter, ByVal SubArea As SubArea)
        Dim Properties As Reflection.PropertyInfo() = GetType(SubArea).GetProperties()
        Dim count As Integer = 0
        Do While count < Properties.Length
            Dim prop As Reflection.PropertyInfo = Properties(count)
            Dim t As Type = prop.PropertyType
            If prop.PropertyType.BaseType Is GetType(BaseFormula) Then
                Dim Formula As BaseFormula = DirectCast(GetType(SubArea).GetProperty(prop.Name).GetValue(SubArea, Nothing), BaseFormula)
                If Formula.FormulaText <> "" Then SerializeFormula(writer, Formula)
            End If
            count += 1
        Loop
        SerialiseDisplayObjectsFormula(writer, SubArea.DisplayObjects)

    End Sub

    ''' <summary>
    ''' For each display object the properties come from the DisplayObject class, so formula
    ''' properties declared only on a subclass are not visited. Each non-empty formula found is
    ''' written with its element name, so ReadFormula can put it back.
    ''' </summary>
    Private Sub SerialiseDisplayObjectsFormula(ByVal writer As XmlWriter, ByVal DisplayObjects As List(Of DisplayObject))
        Dim DisplayObject As DisplayObject
        For Each DisplayObject In DisplayObjects
            Dim Properties As Reflection.PropertyInfo() = GetType(DisplayObject).GetProperties()
            Dim count As Integer = 0
            Do While count < Properties.Length
                Dim prop As Reflection.PropertyInfo = Properties(count)
                Dim t As Type = prop.PropertyType
                If prop.PropertyType.BaseType Is GetType(BaseFormula) Then
                    Dim Formula As BaseFormula = DirectCast(GetType(DisplayObject).GetProperty(prop.Name).GetValue(DisplayObject, Nothing), BaseFormula)
                    If Formula.FormulaText <> "" Then
                        SerializeFormula(writer, Formula)
                    End If
                End If
                count += 1
            Loop
        Next
    End Sub

    ''' <summary>
    ''' Writes one formula with the name of the element that owns it, the property it belongs to and
    ''' the element's full type name. ReadFormula uses the type name to decide which kind of element
    ''' to search and the property name to find the property to replace.
    ''' </summary>
    Private Sub SerializeFormula(ByVal writer As XmlWriter, ByVal Formula As BaseFormula)
        'Normal Formula
        writer.WriteStartElement("Formula")

        ' The name is the only link back to the element: ReadFormula finds the element through
        ' ReportShared's lookups by this name, so renaming an element changes the key its formulas
        ' are saved under.
        writer.WriteAttributeString("ReportElementName", Formula.ReportElement.Name)
        writer.WriteAttributeString("PropertyName", Formula.PropertyName)
        ' The full type name is stored as text, for example Tortenix.Insight.SubArea, and
        ' ReadFormula compares it as text. Renaming these classes or their namespace stops
        ' saved formulas from matching.
        writer.WriteAttributeString("ReportElementType", Formula.ReportElement.GetType.ToString)
        ' Only Boolean formulas carry a default value, written as True or False; for other
        ' formulas the reader passes Nothing as the default.
        If Formula.DataType Is GetType(Boolean) Then
            writer.WriteAttributeString("Default", Formula.DefaultValue.ToString)
        End If
        writer.WriteCData(Formula.FormulaText)

        writer.WriteEndElement()
    End Sub

#End Region


#Region "Read from Undo List"
    ''' <summary>
    ''' Loads a definition held in a string into the given design. The string is turned into UTF-16
    ''' bytes, which match text produced by an XmlWriter over a StringWriter, and is parsed as a
    ''' fragment with whitespace and comments ignored. The root must be Report or Template in any
    ''' letter case; otherwise an exception is thrown before the design is changed.
    ''' </summary>
    Friend Sub ReadFromUndoList(ByVal InsightReportDesign As InsightReportBase, ByVal ReportDefinition As String)

        Dim txtStream As New MemoryStream(System.Text.Encoding.Unicode.GetBytes(ReportDefinition))


        Dim xmlReadSettings As New XmlReaderSettings
        xmlReadSettings.ConformanceLevel = ConformanceLevel.Fragment
        xmlReadSettings.IgnoreWhitespace = True
        xmlReadSettings.IgnoreComments = True


        Dim XMLReader As XmlReader
        XMLReader = Xml.XmlReader.Create(txtStream, xmlReadSettings)

        ' MoveToContent skips the XML declaration and lands on the root element, whose name is
        ' then tested.
        XMLReader.MoveToContent()
        If XMLReader.Name.ToLower = "report" Or XMLReader.Name.ToLower = "template" Then

            ' ReadReportAttributes reads the root attributes and then the whole body of the
            ' definition.
            ReadReportAttributes(XMLReader, InsightReportDesign)

            ReadXMLLevel(XMLReader.Depth, XMLReader, Nothing, InsightReportDesign)

        Else
            Throw New Exception("The Stream does not contain a report definition")
        End If

    End Sub

#End Region

#Region "Read Design"




    ''' <summary>
    ''' Main entry for loading a full report or template from a reader positioned on the root
    ''' element. It reads the root attributes, walks the body with ReadXMLLevel, gives every empty
    ''' report or page area a hidden placeholder subarea, opens the report's template if one is
    ''' named, and finally runs the pre-version-3 and pre-version-4 conversions. Errors while
    ''' reading the body are shown in a message box and swallowed, so the later steps still run on
    ''' whatever was read.
    ''' </summary>
    Friend Sub ReadReportAttributes(ByVal Reader As Xml.XmlReader, ByVal InsightReportDesign As InsightReportShared)

        Do While Reader.MoveToNextAttribute
            Select Case Reader.Name.ToLower

                Case "name"
                    InsightReportDesign.Name = Reader.Value
                ' The version is kept both on the design and in this instance; the instance copy
                ' drives the compatibility branches during this read and the conversions that
                ' follow it.
                Case "definitionxmlversion"
                    InsightReportDesign.asReportShared.DefinitionXMLVersion = Reader.Value
                    DefinitionXMLVersion = Reader.Value

                Case "pagesizename"
                    InsightReportDesign.PageSizeName = Reader.Value
                Case "custompagewidth"
                    InsightReportDesign.CustomPageWidth = Reader.Value
                Case "custompageheight"
                    InsightReportDesign.CustomPageHeight = Reader.Value

                Case "topmargin"
                    InsightReportDesign.TopMargin = Reader.Value
                Case "bottommargin"
                    InsightReportDesign.BottomMargin = Reader.Value
                Case "leftmargin"
                    InsightReportDesign.LeftMargin = Reader.Value
                Case "rightmargin"
                    InsightReportDesign.RightMargin = Reader.Value
                Case "background"
                    ' ColorConverter parses the color text, accepting forms such as #FF336699 or a
                    ' named color like Black. Text it cannot parse throws, and since this
                    ' attribute loop is outside the Try below, the error reaches the caller.
                    InsightReportDesign.Background = New SolidColorBrush(CType(ColorConverter.ConvertFromString(Reader.Value), System.Windows.Media.Color))

                ' The query may also arrive as a root attribute; an SQL element in the body is
                ' read later and replaces it.
                Case "sql"
                    InsightReportDesign.asReport.SQL = Reader.Value

                Case "datamember"
                    InsightReportDesign.DataMember = Reader.Value

                Case "pageorientation"
                    ' Only the exact text Portrait gives portrait; any other value, including
                    ' portrait in lower case, gives landscape.
                    If Reader.Value = "Portrait" Then
                        InsightReportDesign.PageOrientation = PageOrientation.Portrait
                    Else
                        InsightReportDesign.PageOrientation = PageOrientation.Landscape
                    End If

                Case "watermark"
                    InsightReportDesign.Watermark = Reader.Value

                Case "pageborder"
                    ' Saved as a number, so CInt followed by a cast restores the enumeration.
                    InsightReportDesign.PageBorder = CType(CInt(Reader.Value), ReportTypes.PageBorderTypeEnum)


                Case "pageborderstroke"
                    InsightReportDesign.PageBorderStroke = New SolidColorBrush(CType(ColorConverter.ConvertFromString(Reader.Value), System.Windows.Media.Color))

                Case "sectionbandcolumn"
                    InsightReportDesign.asReport.SectionBandColumn = Reader.Value

                Case "sectionperrecord"
                    InsightReportDesign.asReport.SectionPerRecord = Reader.Value

                Case "sectionbanddescriptioncolumn"
                    InsightReportDesign.asReport.SectionBandDescriptionColumn = Reader.Value

                Case "includereportname"
                    InsightReportDesign.asReport.IncludeReportName = Reader.Value

                Case "reportlayouttype"
                    InsightReportDesign.ReportLayoutType = CType(CInt(Reader.Value), ReportTypes.ReportLayoutTypeEnum)

                Case "versionmajor"
                    InsightReportDesign.VersionMajor = Reader.Value
                Case "versionminor"
                    InsightReportDesign.VersionMinor = Reader.Value

                Case "template"
                    InsightReportDesign.asReport.Template = Reader.Value

            End Select
        Loop

        ' After the attribute loop the reader sits on the last attribute, whose Depth is one more
        ' than its element's. MoveToElement brings it back to the root, so the depth passed on is
        ' the root's and Read continues with the root's first child.
        Reader.MoveToElement()

        Try

            ReadXMLLevel(Reader.Depth, Reader, InsightReportDesign, InsightReportDesign)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


        ' Every report and page area gets at least one subarea, so later code can index
        ' SubAreas(0), as the pre-version-3 conversion does for a shape's bottom area. The
        ' placeholder is 10 units high and hidden, and the area is hidden as well. If header and
        ' footer are both empty and the counter is at 1001, they get SubArea_1001 and
        ' SubArea_1002.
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

        ' The template is loaded only after the body has been read, so both its name and the
        ' report's Source folder are available. A failure there shows its own message and leaves
        ' TemplateDesign as Nothing.
        If InsightReportDesign.isReport AndAlso InsightReportDesign.asReport.Template <> "" Then
            InsightReportDesign.asReport.TemplateDesign = OpenTemplateDesign(DirectCast(InsightReportDesign, InsightReport))
        End If


        ' Conversions run oldest first: a version 2 file goes through both, a version 3 file only
        ' through the pre-version-4 step, and version 4 or later through neither. They run after
        ' the placeholder subareas exist and after the template has been opened.
        If DefinitionXMLVersion < 3 Then
            ConvertFromPreVersion3(InsightReportDesign)
        End If

        If DefinitionXMLVersion < 4 Then
            ConvertFromPreVersion4(InsightReportDesign)
        End If


    End Sub

    ''' <summary>
    ''' Resolves the report's template name to a file, reads it into a new template whose parent is
    ''' the report, and returns it; a missing or unreadable file shows an error and returns Nothing.
    ''' A name with no folder is looked up in the report's Source folder, and a name with no
    ''' extension gets .tplx. For example, template Letter with Source Reports becomes
    ''' Reports\Letter.tplx, while a name that already has a folder and an extension is used as it
    ''' is.
    ''' </summary>
    Friend Function OpenTemplateDesign(ByVal InsightReportDesign As InsightReport) As InsightReportShared
        If InsightReportDesign.Template = "" Then Return Nothing

        Dim TemplateFile As String = ""
        'Add Path
        If System.IO.Path.GetDirectoryName(InsightReportDesign.Template) = "" Then
            If InsightReportDesign.Source <> "" Then
                TemplateFile = InsightReportDesign.Source & "\"
            End If
        End If
        TemplateFile = TemplateFile & InsightReportDesign.Template
        'Append file Extension
        If System.IO.Path.GetExtension(TemplateFile) = "" Then
            TemplateFile = TemplateFile & ".tplx"
        End If
        Dim TemplateFileInfo As New FileInfo(TemplateFile)
        If TemplateFileInfo.Exists Then
            Dim InsightTemplate As New InsightReportTemplate
            ' Setting the parent before reading makes ReadImages mark the template's images as
            ' coming from the template and add them to the primary report's collection. This is
            ' why SerializeReport leaves them out when the report is saved.
            InsightTemplate.Parent = InsightReportDesign

            Dim xmlReadSettings As New XmlReaderSettings
            xmlReadSettings.ConformanceLevel = ConformanceLevel.Fragment
            xmlReadSettings.IgnoreWhitespace = True
            xmlReadSettings.IgnoreComments = True

            Dim txtStream As FileStream = Nothing
            Try

                txtStream = New FileStream(TemplateFile, FileMode.Open, FileAccess.Read)
                Dim ReportReader As XmlReader
                ReportReader = Xml.XmlReader.Create(txtStream, xmlReadSettings)

                ReportReader.MoveToContent()
                If ReportReader.Name.ToLower = "template" Then
                    ' A separate serialiser reads the template, so the template's version does not
                    ' replace the report's; the conversions that run just after OpenTemplateDesign
                    ' still depend on the report's version.
                    Dim ReportSerialiser As New ReportSerialiser

                    ReportSerialiser.ReadReportAttributes(ReportReader, InsightTemplate)

                Else
                    ' Throwing here sends control to the Catch below, which closes the stream and
                    ' reports the failure.
                    Throw New Exception("The file does not contain a report definition")
                End If
                ReportReader.Close()
                txtStream.Close()

                Return InsightTemplate
            Catch ex As Exception
                If txtStream IsNot Nothing Then txtStream.Close()
                CoreV4.CoreFunctions.ShowErrorMessage("The associated template definition " & TemplateFile & " could not be read " & ex.Message, "Open Template")
                Return Nothing
            End Try

        Else
            CoreV4.CoreFunctions.ShowErrorMessage("The associated template definition " & TemplateFile & " does no exist", "Open Template")
            Return Nothing
        End If

    End Function


    ''' <summary>
    ''' Walks the children of the element at Depth, dispatching each start element by name. The
    ''' outer loop reads one node, and the inner loop handles it while it is deeper than Depth.
    ''' Recursing handlers return with the reader on the next unhandled node, so MoveToNextElement
    ''' stays False and that node is examined without another Read. Attribute-only handlers set it
    ''' True, so the outer Read moves on. For example, an empty Header makes the nested call read
    ''' the next sibling and return at once; that sibling is then handled here, not skipped.
    ''' </summary>
    Private Sub ReadXMLLevel(ByVal Depth As Integer, ByVal Reader As Xml.XmlReader, ByVal CurrentElement As Object, ByVal InsightReportDesign As InsightReportBase)
        Do While Reader.Read

            Dim MoveToNextElement As Boolean = False
            Do While Not MoveToNextElement And Not Reader.EOF
                If Reader.Depth > Depth Then
                    'this will read the deeper depts
                    If Reader.IsStartElement Then
                        Dim StartElement As String = Reader.Name.ToLower()
                        Try
                            Select Case Reader.Name.ToLower
                                ' Container elements recurse with no current element, because
                                ' their children add definitions, images, sort columns or formulas
                                ' straight to the design. Older names for local fields are
                                ' accepted as well.
                                Case "localfields", "localvariables", "localfielddefinitions"
                                    ReadXMLLevel(Reader.Depth, Reader, Nothing, InsightReportDesign)
                                Case "formulafielddefinitions"
                                    ReadXMLLevel(Reader.Depth, Reader, Nothing, InsightReportDesign)
                                Case "images"
                                    ReadXMLLevel(Reader.Depth, Reader, Nothing, InsightReportDesign)
                                Case "formulas"
                                    ReadXMLLevel(Reader.Depth, Reader, Nothing, InsightReportDesign)
                                Case "formula"
                                    ' ReadFormula reads the attributes and the CDATA text; after
                                    ' it, the outer Read steps past the rest of the formula
                                    ' element.
                                    ReadFormula(Reader, InsightReportDesign)
                                    MoveToNextElement = True

                                Case "sql"
                                    ' The design is cast to a full report here; for any other kind
                                    ' of design the cast fails, and the Catch below shows the
                                    ' error.
                                    ReadSQLAttributes(Reader, DirectCast(InsightReportDesign, InsightReport))
                                    MoveToNextElement = True
                                Case "publish"
                                    ReadPublishAttributes(Reader, DirectCast(InsightReportDesign, InsightReport))
                                    MoveToNextElement = True
                                Case "orderby"
                                    ReadXMLLevel(Reader.Depth, Reader, Nothing, InsightReportDesign)

                                Case "orderbycolumn"
                                    ReadOrderByAttributes(Reader, InsightReportDesign)
                                    MoveToNextElement = True

                                Case "connection"
                                    ' The connection object reads its own element from the reader,
                                    ' and the outer Read then continues from wherever it left the
                                    ' reader.
                                    InsightReportDesign.asReport.Connection = New Tortenix.Connector.Connection(Reader)
                                    MoveToNextElement = True

                                ' Older files used localfield or localvariable for the same
                                ' definition element; all three names are read identically.
                                Case "localfield", "localvariable", "localfielddefinition"
                                    ReadLocalFieldDefinition(Reader, InsightReportDesign)
                                    MoveToNextElement = True

                                Case "formulafielddefinition"
                                    ReadFormulaFieldDefinition(Reader, InsightReportDesign)
                                    MoveToNextElement = True
                                Case "image"
                                    ReadImages(Reader, InsightReportDesign)
                                    MoveToNextElement = True

                                Case "band"
                                    Dim CurBand As Band
                                    ' CurrentElement is the segment that owns the band: for a
                                    ' top-level band it is the design passed in by
                                    ' ReadReportAttributes or the subreport reader, and for a
                                    ' nested band it is the enclosing band. ReadBandAttributes
                                    ' adds the new band to that segment before its children are
                                    ' read.
                                    CurBand = ReadBandAttributes(Reader, CurrentElement)
                                    ReadXMLLevel(Reader.Depth, Reader, CurBand, InsightReportDesign)
                                    'Sections MUST have a header, add one if it doesn't exist
                                    If CurBand.Header.SubAreas.Count = 0 Then
                                        ' These placeholders match the ones ReadReportAttributes
                                        ' makes for the top-level areas; a band that lacks both
                                        ' header and footer uses two counter values.
                                        Dim SubArea As New SubArea(CurBand.Header)
                                        SubArea.Visible = New BooleanFormula(SubArea, "Visible", False)
                                        SubArea.Name = "SubArea_" & NextSubAreaID
                                        SubArea.Height = 10
                                        NextSubAreaID += 1
                                        CurBand.Header.SubAreas.Add(SubArea)
                                        CurBand.Header.Visible = New BooleanFormula(CurBand.Header, "Visible", False)
                                    End If
                                    'Sections MUST have a Footer, add one if it doesn't exist
                                    If CurBand.Footer.SubAreas.Count = 0 Then
                                        Dim SubArea As New SubArea(CurBand.Footer)
                                        SubArea.Visible = New BooleanFormula(SubArea, "Visible", False)
                                        SubArea.Name = "SubArea_" & NextSubAreaID
                                        SubArea.Height = 10
                                        NextSubAreaID += 1
                                        CurBand.Footer.SubAreas.Add(SubArea)
                                        CurBand.Footer.Visible = New BooleanFormula(CurBand.Footer, "Visible", False)
                                    End If

                                Case "pageheader"
                                    'Current Element is Parent Report
                                    Dim AreaBase As AreaBase
                                    ' The page areas belong to the report or template, which is
                                    ' the current element at this level. Their names are fixed as
                                    ' __PageHeader and __PageFooter, the names that shape bottoms
                                    ' and formulas refer to.
                                    AreaBase = DirectCast(CurrentElement, InsightReportShared).PageHeader
                                    AreaBase.Name = "__PageHeader"
                                    Dim AreaHeight As Short
                                    ReaderAreaBaseAttributes(Reader, AreaBase, AreaHeight)
                                    ' Files before version 3 had no subareas: the area's height
                                    ' attribute becomes the height of a single new subarea, and
                                    ' the display objects are read straight into it. From version
                                    ' 3 onwards the area itself is passed on, and its SubArea
                                    ' children add the subareas.
                                    If DefinitionXMLVersion < 3 Then
                                        Dim SubArea As SubArea
                                        SubArea = New SubArea(AreaBase)
                                        SubArea.Name = "SubArea_" & NextSubAreaID
                                        NextSubAreaID += 1

                                        AreaBase.SubAreas.Add(SubArea)
                                        SubArea.Height = AreaHeight
                                        ReadXMLLevel(Reader.Depth, Reader, SubArea, InsightReportDesign)
                                    Else
                                        'First SubArea

                                        ReadXMLLevel(Reader.Depth, Reader, AreaBase, InsightReportDesign)
                                    End If
                                    ' Whatever EvaluateDuring was saved, every field in a page
                                    ' header is set to WriteReport once the area has been read;
                                    ' the page footer below does the same.
                                    For Each CurSubArea In AreaBase.SubAreas
                                        For Each CurDisplayObject In CurSubArea.DisplayObjects
                                            If TypeOf CurDisplayObject Is BaseField Then
                                                DirectCast(CurDisplayObject, BaseField).EvaluateDuring = ReportStageEnum.WriteReport
                                            End If
                                        Next
                                    Next

                                Case "pagefooter"
                                    'Current Element is Parent Report
                                    Dim AreaBase As AreaBase
                                    AreaBase = DirectCast(CurrentElement, InsightReportShared).PageFooter
                                    AreaBase.Name = "__PageFooter"
                                    Dim AreaHeight As Short
                                    ReaderAreaBaseAttributes(Reader, AreaBase, AreaHeight)
                                    If DefinitionXMLVersion < 3 Then
                                        Dim SubArea As SubArea
                                        SubArea = New SubArea(AreaBase)
                                        SubArea.Name = "SubArea_" & NextSubAreaID
                                        NextSubAreaID += 1
                                        AreaBase.SubAreas.Add(SubArea)
                                        SubArea.Height = AreaHeight
                                        ReadXMLLevel(Reader.Depth, Reader, SubArea, InsightReportDesign)
                                    Else
                                        'First SubArea

                                        ReadXMLLevel(Reader.Depth, Reader, AreaBase, InsightReportDesign)
                                    End If

                                    For Each CurSubArea In AreaBase.SubAreas
                                        For Each CurDisplayObject In CurSubArea.DisplayObjects
                                            If TypeOf CurDisplayObject Is BaseField Then
                                                DirectCast(CurDisplayObject, BaseField).EvaluateDuring = ReportStageEnum.WriteReport
                                            End If
                                        Next
                                    Next

                                Case "header"
                                    Dim AreaBase As AreaBase
                                    ' The header of a band is named after the band, so band
                                    ' Customer gets Customer_Header. The top-level header of a
                                    ' report, template or subreport is named __ReportHeader. Shape
                                    ' bottoms and formulas refer to these names.
                                    AreaBase = DirectCast(CurrentElement, SegmentBase).Header
                                    If TypeOf CurrentElement Is Band Then
                                        AreaBase.Name = DirectCast(CurrentElement, Band).Name & "_Header"
                                    Else
                                        AreaBase.Name = "__ReportHeader"
                                    End If

                                    Dim AreaHeight As Short
                                    ReaderAreaBaseAttributes(Reader, AreaBase, AreaHeight)
                                    If DefinitionXMLVersion < 3 Then
                                        Dim SubArea As SubArea
                                        SubArea = New SubArea(AreaBase)
                                        SubArea.Name = "SubArea_" & NextSubAreaID
                                        NextSubAreaID += 1
                                        AreaBase.SubAreas.Add(SubArea)
                                        SubArea.Height = AreaHeight
                                        ReadXMLLevel(Reader.Depth, Reader, SubArea, InsightReportDesign)
                                    Else
                                        'First SubArea

                                        ReadXMLLevel(Reader.Depth, Reader, AreaBase, InsightReportDesign)
                                    End If
                                Case "footer"
                                    Dim AreaBase As AreaBase
                                    ' Footer naming follows the header: band Customer gets
                                    ' Customer_Footer, and the top level gets __ReportFooter.
                                    AreaBase = DirectCast(CurrentElement, SegmentBase).Footer
                                    If TypeOf CurrentElement Is Band Then
                                        AreaBase.Name = DirectCast(CurrentElement, Band).Name & "_Footer"
                                    Else
                                        AreaBase.Name = "__ReportFooter"
                                    End If

                                    Dim AreaHeight As Short
                                    ReaderAreaBaseAttributes(Reader, AreaBase, AreaHeight)
                                    If DefinitionXMLVersion < 3 Then
                                        Dim SubArea As SubArea
                                        SubArea = New SubArea(AreaBase)
                                        SubArea.Name = "SubArea_" & NextSubAreaID
                                        NextSubAreaID += 1
                                        AreaBase.SubAreas.Add(SubArea)
                                        SubArea.Height = AreaHeight
                                        ReadXMLLevel(Reader.Depth, Reader, SubArea, InsightReportDesign)
                                    Else
                                        'First SubArea

                                        ReadXMLLevel(Reader.Depth, Reader, AreaBase, InsightReportDesign)
                                    End If
                                Case "detail"
                                    Dim AreaBase As AreaBase
                                    ' ReadDetailAttributes creates the detail, reads its content
                                    ' and adds it to the current segment. Only details inside a
                                    ' band are named here, as the band name followed by _Detail.
                                    AreaBase = ReadDetailAttributes(Reader, CurrentElement, InsightReportDesign)
                                    If TypeOf CurrentElement Is Band Then
                                        AreaBase.Name = DirectCast(CurrentElement, Band).Name & "_Detail"
                                    End If
                                Case "subarea"
                                    ' The current element is the area being read, and it becomes
                                    ' the subarea's parent. The subarea is added to the area
                                    ' before its display objects are read.
                                    Dim SubArea As New SubArea(CurrentElement)
                                    ReadSubAreaAttributes(Reader, SubArea)
                                    CType(CurrentElement, AreaBase).SubAreas.Add(SubArea)
                                    ReadXMLLevel(Reader.Depth, Reader, SubArea, InsightReportDesign)
                                Case "displayobject"
                                    'BAD Insight classes have different structure to XML
                                    If TypeOf CurrentElement Is AreaBase Then
                                        ' When the current element is an area rather than a
                                        ' subarea, the display object goes into the area's first
                                        ' subarea, which is created with a counter name if the
                                        ' area has none yet.
                                        If DirectCast(CurrentElement, AreaBase).SubAreas.Count = 0 Then
                                            Dim SubArea As New SubArea(CurrentElement)
                                            SubArea.Name = "SubArea_" & NextSubAreaID
                                            NextSubAreaID += 1
                                            DirectCast(CurrentElement, AreaBase).SubAreas.Add(SubArea)
                                        End If
                                        ReadDisplayObjectAttributes(Reader, DirectCast(CurrentElement, AreaBase).SubAreas(0), InsightReportDesign)
                                    Else
                                        ReadDisplayObjectAttributes(Reader, CurrentElement, InsightReportDesign)
                                    End If
                                    MoveToNextElement = True
                                ' The list container keeps the drop-down control as the current
                                ' element, so each item element below is added to it.
                                Case "dropdownlistitems"
                                    ReadXMLLevel(Reader.Depth, Reader, CurrentElement, InsightReportDesign)
                                Case "dropdownlistitem"
                                    ReadDropDownListAttributes(Reader, CurrentElement, InsightReportDesign)
                                    MoveToNextElement = True
                                ' An unknown element is reported and passed over, but the outer
                                ' loop still reads its children and dispatches them as if they
                                ' belonged to this level.
                                Case Else
                                    System.Windows.Forms.MessageBox.Show("Unknown Element " & Reader.Name.ToLower)
                                    MoveToNextElement = True
                            End Select
                        Catch ex As Exception

                            ' Any error while handling one element is shown and that element is
                            ' abandoned; the walk carries on with the next node read.
                            MsgBox(ex.Message)
                            MoveToNextElement = True
                        End Try

                    Else
                        ' End tags, text and other non-start nodes are simply read past.
                        MoveToNextElement = True
                    End If
                Else
                    ' A node at or above Depth ends this level, and the reader is left on it for
                    ' the caller's loop to examine.
                    Exit Sub
                End If
            Loop
        Loop
    End Sub




#Region "Read Elements"

    ''' <summary>
    ''' Reads subarea attributes in any order. Visible and NewPage become formula objects: the text
    ''' formula gives a formula whose default is True and whose expression arrives later from the
    ''' Formulas element, while any other text, such as False, is passed through as the default
    ''' value.
    ''' </summary>
    Private Sub ReadSubAreaAttributes(ByVal Reader As Xml.XmlReader, ByVal SubArea As SubArea)
        Do While Reader.MoveToNextAttribute
            Select Case Reader.Name.ToLower
                Case "name"
                    SubArea.Name = Reader.Value
                Case "visible"
                    If Reader.Value.ToLower = "formula" Then
                        SubArea.Visible = New BooleanFormula(SubArea, "Visible", True)
                    Else
                        SubArea.Visible = New BooleanFormula(SubArea, "Visible", Reader.Value)
                    End If

                Case "height"
                    SubArea.Height = Reader.Value
                Case "heightcangrow"
                    SubArea.HeightCanGrow = Reader.Value
                Case "keeptogether"
                    SubArea.KeepTogether = Reader.Value
                Case "newpage"
                    If Reader.Value.ToLower = "formula" Then
                        SubArea.NewPage = New BooleanFormula(SubArea, "NewPage", True)
                    Else
                        SubArea.NewPage = New BooleanFormula(SubArea, "NewPage", Reader.Value)
                    End If

            End Select
        Loop
        ' Returning to the element puts Depth back at the SubArea element's own level, which the
        ' following ReadXMLLevel call uses.
        Reader.MoveToElement()

    End Sub


    ''' <summary>
    ''' Creates a detail owned by the segment and reads its attributes and content. Only then does
    ''' it add the detail to the segment's Details and return it, so the caller can name it. Before
    ''' version 3, the detail's height becomes the height of one new subarea that receives the
    ''' display objects.
    ''' </summary>
    Private Function ReadDetailAttributes(ByVal Reader As Xml.XmlReader, ByVal Segment As SegmentBase, ByVal InsightReportDesign As InsightReportBase) As Detail
        Dim Detail As New Detail(Segment)

        Dim DetailHeight As Short
        ReaderAreaBaseAttributes(Reader, Detail, DetailHeight)
        If DefinitionXMLVersion < 3 Then
            'Create new SubArea and parse next level
            Dim SubArea As SubArea
            SubArea = New SubArea(Detail)
            SubArea.Name = "SubArea_" & NextSubAreaID
            NextSubAreaID += 1
            Detail.SubAreas.Add(SubArea)
            SubArea.Height = DetailHeight
            ReadXMLLevel(Reader.Depth, Reader, SubArea, InsightReportDesign)
        Else
            ReadXMLLevel(Reader.Depth, Reader, Detail, InsightReportDesign)
        End If

        Segment.Details.Add(Detail)
        Reader.MoveToElement()

        Return Detail
    End Function

    ''' <summary>
    ''' Reads the attributes of any kind of area. The height is returned through AreaHeight because
    ''' only files before version 3 keep it on the area, where it becomes the height of the single
    ''' subarea made for them; from version 3 onwards each subarea holds its own height. The three
    ''' kind-specific attributes cast the area to Detail, Footer or Header by attribute name.
    ''' </summary>
    Private Sub ReaderAreaBaseAttributes(ByVal Reader As Xml.XmlReader, ByVal Area As AreaBase, ByRef AreaHeight As Short)
        Do While Reader.MoveToNextAttribute
            Select Case Reader.Name.ToLower
                Case "visible"
                    If Reader.Value.ToLower = "formula" Then
                        Area.Visible = New BooleanFormula(Area, "Visible", True)
                    Else
                        Area.Visible = New BooleanFormula(Area, "Visible", Reader.Value)
                    End If


                Case "height"
                    AreaHeight = Reader.Value

                Case "heightcangrow"
                    Area.HeightCanGrow = Reader.Value
                Case "keeptogether"
                    Area.KeepTogether = Reader.Value
                Case "detailwidth"
                    CType(Area, Detail).DetailWidth = Reader.Value
                Case "bottomofpage"
                    CType(Area, Footer).BottomOfPage = Reader.Value
                Case "repeatonpagebreak"
                    CType(Area, Header).RepeatOnPageBreak = Reader.Value

            End Select
        Loop
        Reader.MoveToElement()

    End Sub


    ''' <summary>
    ''' Creates a band, sets its parent and reads its attributes. It adds the band to the segment
    ''' before returning it, so the band's header, detail and child band elements are read into a
    ''' band that is already attached.
    ''' </summary>
    Private Function ReadBandAttributes(ByVal Reader As Xml.XmlReader, ByVal Segment As SegmentBase) As Band
        Dim Band As New Band
        Band.Parent = Segment


        Do While Reader.MoveToNextAttribute
            Select Case Reader.Name.ToLower
                Case "name"
                    Band.Name = Reader.Value
                Case "banddatacolumn"
                    Band.BandDataColumn = Reader.Value

                Case "newpage"
                    Band.NewPage = Reader.Value

                Case "orderby"
                    ' OrderBy takes the attribute text directly as its value, while GroupBy below
                    ' also accepts the text formula.
                    Band.OrderBy = New BooleanFormula(Band, "OrderBy", Reader.Value)

                Case "keeptogether"
                    Band.KeepTogether = Reader.Value

                Case "groupby"

                    If Reader.Value.ToLower = "formula" Then
                        Band.GroupBy = New BooleanFormula(Band, "GroupBy", True)
                    Else
                        Band.GroupBy = New BooleanFormula(Band, "GroupBy", Reader.Value)
                    End If

            End Select
        Loop
        Segment.AddBand(Band)
        Reader.MoveToElement()
        ReadBandAttributes = Band
    End Function

    ''' <summary>
    ''' Reads one DisplayObject element in two passes. The attribute loop first gathers the shared
    ''' values into locals, because the object's class is known only from DisplayObjectType. Then
    ''' the object is created, the type reader reads its child element, and the shared values are
    ''' applied last. An element without a DisplayObjectType attribute is read as a data field.
    ''' </summary>
    Private Sub ReadDisplayObjectAttributes(ByVal Reader As Xml.XmlReader, ByVal SubArea As SubArea, ByVal InsightReportDesign As InsightReportBase)
        Dim Name As String = ""
        Dim DisplayObjectType As DisplayObjectTypeEnum = DisplayObjectTypeEnum.DataField
        Dim Width As Short = 0
        Dim Height As Short = 0
        Dim Opacity As Double = 0
        Dim VertOffset As Short = 0
        Dim HorizOffset As Short = 0
        Dim Background As SolidColorBrush = Nothing
        Dim Foreground As SolidColorBrush = Nothing
        Dim HorizontalAlignment As HorizontalAlignment = HorizontalAlignment.Left
        Dim VerticalAlignment As VerticalAlignment = VerticalAlignment.Top
        Dim LocalFieldName As String = ""
        Dim VisibleValue As String = ""

        Dim DisplayObject As DisplayObject


        Do While Reader.MoveToNextAttribute
            Select Case Reader.Name.ToLower
                Case "name"
                    Name = Reader.Value

                Case "height"
                    Height = Reader.Value
                Case "width"
                    Width = Reader.Value

                Case "horizontalalignment"
                    HorizontalAlignment = Reader.Value
                Case "verticalalignment"
                    VerticalAlignment = Reader.Value
                Case "horizoffset"
                    HorizOffset = Reader.Value
                Case "vertoffset"
                    VertOffset = Reader.Value
                Case "background"
                    Background = New SolidColorBrush(CType(ColorConverter.ConvertFromString(Reader.Value), System.Windows.Media.Color))
                Case "foreground"
                    Foreground = New SolidColorBrush(CType(ColorConverter.ConvertFromString(Reader.Value), System.Windows.Media.Color))
                Case "opacity"
                    Opacity = CType(Reader.Value, Double)
                Case "localfieldname"
                    LocalFieldName = Reader.Value
                Case "visible"
                    VisibleValue = Reader.Value

                Case "displayobjecttype"
                    Select Case Reader.Value.ToLower
                        Case "datafield"
                            DisplayObjectType = DisplayObjectTypeEnum.DataField
                            ' Files before version 3 stored special and local fields as data
                            ' fields whose names start with two underscores. __PageNo becomes a
                            ' special field. Any other such name except __ReportDate becomes a
                            ' local field, with an underscore and final character removed from the
                            ' end, and that name becomes the local field name when a definition
                            ' with it exists. This needs Name to be read before DisplayObjectType,
                            ' the order in which the save writes them.
                            If DefinitionXMLVersion < 3 Then
                                If Name = "__PageNo" Then
                                    DisplayObjectType = DisplayObjectTypeEnum.SpecialField
                                ElseIf Name <> "__ReportDate" AndAlso Mid(Name, 1, 2) = "__" Then
                                    Dim LocalName As String = Name
                                    ' Mid is one-based, so position Length-1 is the second-to-last
                                    ' character. For __Total_1 (9 characters), position 8 holds
                                    ' the underscore, so the first 7 characters, __Total, are
                                    ' kept.
                                    If Mid(LocalName, LocalName.Length - 1, 1) = "_" Then LocalName = Mid(LocalName, 1, LocalName.Length - 2)
                                    DisplayObjectType = DisplayObjectTypeEnum.LocalField
                                    If InsightReportDesign.asReport.LocalFieldDefinitions.ContainsKey(LocalName) Then LocalFieldName = LocalName
                                End If
                            End If
                        Case "pagenofield"
                            DisplayObjectType = DisplayObjectTypeEnum.SpecialField
                        Case "specialfield"
                            DisplayObjectType = DisplayObjectTypeEnum.SpecialField
                        Case "localfield"
                            DisplayObjectType = DisplayObjectTypeEnum.LocalField
                        Case "formulafield"
                            DisplayObjectType = DisplayObjectTypeEnum.FormulaField
                        Case "textfield"
                            DisplayObjectType = DisplayObjectTypeEnum.TextField
                        Case "summaryfield"
                            DisplayObjectType = DisplayObjectTypeEnum.SummaryField
                        Case "formcontrol"
                            DisplayObjectType = DisplayObjectTypeEnum.FormControl
                        Case "shape"
                            DisplayObjectType = DisplayObjectTypeEnum.Shape
                        Case "image"
                            DisplayObjectType = DisplayObjectTypeEnum.Image
                        Case "subreport"
                            DisplayObjectType = DisplayObjectTypeEnum.SubReport
                        Case Else
                            MsgBox("Unknown field type " & Reader.Value.ToLower)
                    End Select

            End Select
        Loop


        DisplayObject = Nothing
        Select Case DisplayObjectType
            Case DisplayObjectTypeEnum.DataField
                DisplayObject = New DataField(SubArea, Name)
                ReadDataFieldAttributes(Reader, DisplayObject)
                SubArea.DisplayObjects.Add(DisplayObject)
            Case DisplayObjectTypeEnum.LocalField
                DisplayObject = New LocalField(SubArea, Name)
                ReadLocalFieldAttributes(Reader, DisplayObject)
                SubArea.DisplayObjects.Add(DisplayObject)
                ' For files before version 3, the local field name worked out above replaces any
                ' value read from the child element.
                If DefinitionXMLVersion < 3 Then DirectCast(DisplayObject, LocalField).LocalFieldName = LocalFieldName
            Case DisplayObjectTypeEnum.FormulaField
                DisplayObject = New FormulaField(SubArea, Name)
                ReadFormulaFieldAttributes(Reader, DisplayObject)
                SubArea.DisplayObjects.Add(DisplayObject)
            Case DisplayObjectTypeEnum.SpecialField
                DisplayObject = New SpecialField(SubArea, Name)
                ' Before version 5 the type starts as PageNo; a specialfieldtype attribute on the
                ' child element can still change it.
                If DefinitionXMLVersion < 5 Then DirectCast(DisplayObject, SpecialField).SpecialFieldType = SpecialFieldTypeEnum.PageNo
                ReadSpecialFieldAttributes(Reader, DisplayObject)
                SubArea.DisplayObjects.Add(DisplayObject)
            Case DisplayObjectTypeEnum.TextField
                DisplayObject = New TextField(SubArea, Name)
                ReadTextFieldAttributes(Reader, DisplayObject)
                SubArea.DisplayObjects.Add(DisplayObject)
            Case DisplayObjectTypeEnum.SummaryField
                DisplayObject = New SummaryField(SubArea, Name)
                ' The default band name is the name of the segment that owns the subarea's area; a
                ' bandname attribute on the child element replaces it.
                DirectCast(DisplayObject, SummaryField).BandName = SubArea.Parent.Parent.Name

                ReadSummaryFieldAttributes(Reader, DisplayObject)
                SubArea.DisplayObjects.Add(DisplayObject)
            Case DisplayObjectTypeEnum.FormControl
                ' Form controls and shapes are created by their readers, because the concrete
                ' class depends on a type attribute of the child element.
                DisplayObject = ReadFormControlAttributes(Reader, SubArea, Name, InsightReportDesign)
                SubArea.DisplayObjects.Add(DisplayObject)
            Case DisplayObjectTypeEnum.Shape
                DisplayObject = ReadShapeAttributes(Reader, SubArea, Name)

                SubArea.DisplayObjects.Add(DisplayObject)
            Case DisplayObjectTypeEnum.Image
                DisplayObject = New ImageDisplay(SubArea, Name)
                ' The key starts as the object's name and is replaced by the imagename or imagekey
                ' attribute of the child Image element when one is present.
                DirectCast(DisplayObject, ImageDisplay).ImageKey = Name
                ReadImageAttributes(Reader, DisplayObject)
                SubArea.DisplayObjects.Add(DisplayObject)

            Case DisplayObjectTypeEnum.SubReport
                ' Before version 8, the horizontal offset read for a subreport is discarded and
                ' set to 0.
                If DefinitionXMLVersion < 8 Then
                    HorizOffset = 0
                End If
                Dim InsightSubReportDesign As New InsightSubReport(InsightReportDesign)
                InsightSubReportDesign.Name = Name
                ' The subreport design is created with the current design as its parent and added
                ' to the subarea before its body is read. ReadSubReportAttributes leaves the
                ' reader on the nested SubReport element. The recursive call then reads that
                ' element's children with the subreport as both current element and design, so
                ' definitions and formulas inside it attach to the subreport.
                DisplayObject = New SubReport(SubArea, InsightSubReportDesign)
                DisplayObject.Name = Name
                If VisibleValue <> "" Then
                    If VisibleValue.ToLower = "formula" Then
                        DisplayObject.Visible = New BooleanFormula(DisplayObject, "Visible", True)
                    Else
                        DisplayObject.Visible = New BooleanFormula(DisplayObject, "Visible", VisibleValue)
                    End If
                End If
                SubArea.DisplayObjects.Add(DisplayObject)

                ReadSubReportAttributes(InsightSubReportDesign, Reader)

                ReadXMLLevel(Reader.Depth, Reader, InsightSubReportDesign, InsightSubReportDesign)

        End Select

        ' The shared values are applied after the type readers, so they override anything those
        ' readers set. Missing attributes keep their starting values, such as a Nothing brush and
        ' an opacity of 0.
        DisplayObject.Height = Height
        DisplayObject.Width = Width
        DisplayObject.HorizontalAlignment = HorizontalAlignment
        DisplayObject.VerticalAlignment = VerticalAlignment
        DisplayObject.HorizOffset = HorizOffset
        DisplayObject.VertOffset = VertOffset
        DisplayObject.Background = Background
        DisplayObject.Foreground = Foreground
        DisplayObject.Opacity = Opacity
        ' Marks every object read from a template definition as a template element.
        DisplayObject.TemplateElement = InsightReportDesign.isTemplate

    End Sub


    ''' <summary>
    ''' Reader.Read on the DisplayObject element steps onto its first child, the DataField element.
    ''' Each attribute is offered to ReadBaseFieldAttributes and then checked against this type's
    ''' own names. The name data is also accepted for the column.
    ''' </summary>
    Private Sub ReadDataFieldAttributes(ByVal Reader As Xml.XmlReader, ByRef DataField As DataField)
        Reader.Read()

        Do While Reader.MoveToNextAttribute
            ReadBaseFieldAttributes(Reader, DataField)
            Select Case Reader.Name.ToLower
                Case "data", "datacolumn"
                    DataField.DataColumn = Reader.Value

            End Select
        Loop
        Reader.MoveToElement()
    End Sub

    Private Sub ReadLocalFieldAttributes(ByVal Reader As Xml.XmlReader, ByRef LocalField As LocalField)
        Reader.Read()

        Do While Reader.MoveToNextAttribute
            ReadBaseFieldAttributes(Reader, LocalField)
            Select Case Reader.Name.ToLower
                Case "localfieldname"
                    LocalField.LocalFieldName = Reader.Value

            End Select
        Loop
        Reader.MoveToElement()
    End Sub

    Private Sub ReadFormulaFieldAttributes(ByVal Reader As Xml.XmlReader, ByRef FormulaField As FormulaField)
        Reader.Read()

        Do While Reader.MoveToNextAttribute
            ReadBaseFieldAttributes(Reader, FormulaField)
            Select Case Reader.Name.ToLower
                Case "formulaname"
                    FormulaField.FormulaName = Reader.Value

            End Select
        Loop
        Reader.MoveToElement()
    End Sub


    ''' <summary>
    ''' Reads the SpecialField child element. The type is matched by name in lower case, and an
    ''' unknown name leaves whatever type was already set.
    ''' </summary>
    Private Sub ReadSpecialFieldAttributes(ByVal Reader As Xml.XmlReader, ByRef SpecialField As SpecialField)
        Reader.Read()

        Do While Reader.MoveToNextAttribute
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
        Loop

        'Compatibility with $PageNo only
        If DefinitionXMLVersion < 3 AndAlso SpecialField.SpecialFieldType = SpecialFieldTypeEnum.PageNo Then
            ' In files before version 3, a page-number field is given the format Page # of #,
            ' whatever format it was saved with.
            If SpecialField.Format <> "Page # of #" Then
                SpecialField.Format = "Page # of #"
            End If
        End If

        ' Special fields are set to be evaluated while the report is written, whatever the saved
        ' value.
        SpecialField.EvaluateDuring = ReportStageEnum.WriteReport
        Reader.MoveToElement()
    End Sub


    Private Sub ReadTextFieldAttributes(ByVal Reader As Xml.XmlReader, ByRef TextField As TextField)
        Reader.Read()

        Do While Reader.MoveToNextAttribute
            ReadBaseFieldAttributes(Reader, TextField)
            Select Case Reader.Name.ToLower
                Case "linkeddetailfield"
                    TextField.LinkedDetailField = Reader.Value
                Case "data", "datavalue"
                    TextField.DataValue = Reader.Value
                Case "embeddeddatafields"
                    TextField.EmbeddedDataFields = Reader.Value
            End Select
        Loop
        ' Before version 3 the flag was not saved. It is set when the text contains both an
        ' opening and a closing brace, so Dear {Name} gives True and Total gives False.
        If DefinitionXMLVersion < 3 Then
            'Supports old style {SQL} fields in text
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
    ''' Reads the SummaryField child; a bandname attribute here replaces the default band name set
    ''' by the caller.
    ''' </summary>
    Private Sub ReadSummaryFieldAttributes(ByVal Reader As Xml.XmlReader, ByRef SummaryField As SummaryField)
        Reader.Read()

        Do While Reader.MoveToNextAttribute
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
        Loop

        Reader.MoveToElement()
    End Sub


    ''' <summary>
    ''' Steps onto the FormControl child element and reads only its first attribute, which must be
    ''' FormControlType, to choose the class; the Exit Do stops after that one attribute whether or
    ''' not it matched. The remaining attributes are then read into the new control, continuing from
    ''' where the first loop stopped. If the type text is not recognised, the variable keeps the
    ''' enumeration's zero value, and the case matching that value, if any, is taken.
    ''' </summary>
    Private Function ReadFormControlAttributes(ByVal Reader As Xml.XmlReader, ByVal subarea As SubArea, ByVal Name As String, ByVal InsightReportDesign As InsightReportBase) As DisplayObject
        Dim FormControlType As FormControlTypeEnum
        Reader.Read()
        Do While Reader.MoveToNextAttribute
            Select Case Reader.Name.ToLower
                Case "formcontroltype"
                    Select Case Reader.Value.ToLower
                        Case "textbox"
                            FormControlType = FormControlTypeEnum.TextBox
                        Case "label"
                            FormControlType = FormControlTypeEnum.Label
                        Case "dropdown"
                            FormControlType = FormControlTypeEnum.DropDown
                        Case "radiobutton"
                            FormControlType = FormControlTypeEnum.RadioButton
                        Case "checkbox"
                            FormControlType = FormControlTypeEnum.CheckBox
                    End Select
            End Select
            Exit Do
        Loop

        Select Case FormControlType
            Case FormControlTypeEnum.TextBox
                Dim FormControl As New TextBoxFormControl(subarea, Name)

                Do While Reader.MoveToNextAttribute
                    ReadBaseFieldAttributes(Reader, FormControl)
                    Select Case Reader.Name.ToLower
                        Case "text"
                            FormControl.Text = Reader.Value
                    End Select
                Loop
                Return FormControl
            Case FormControlTypeEnum.Label
                Dim FormControl As New LabelFormControl(subarea, Name)

                Do While Reader.MoveToNextAttribute
                    ReadBaseFieldAttributes(Reader, FormControl)
                    Select Case Reader.Name.ToLower
                        Case "text"
                            FormControl.Text = Reader.Value
                    End Select
                Loop
                Return FormControl

            Case FormControlTypeEnum.DropDown
                Dim DropDown As New DropDownFormControl(subarea, Name)
                ' The list is cleared so that it holds only the items read from the file.
                DropDown.ValueList.Clear()

                Do While Reader.MoveToNextAttribute
                    ReadBaseFieldAttributes(Reader, DropDown)
                    Select Case Reader.Name.ToLower
                        Case "selectedvalue"
                            DropDown.SelectedValue = Reader.Value
                    End Select
                Loop
                ' After the attribute loop the reader is on an attribute, one level deeper than
                ' the FormControl element, so Depth - 1 is the element's own depth. A FormControl
                ' at depth 5 has attributes at depth 6, so 5 is passed and the item elements
                ' inside it are read.
                ReadXMLLevel(Reader.Depth - 1, Reader, DropDown, InsightReportDesign)
                Return DropDown

            Case FormControlTypeEnum.RadioButton
                Dim RadioButton As New RadioButtonFormControl(subarea, Name)
                RadioButton.ValueList.Clear()
                Do While Reader.MoveToNextAttribute
                    ReadBaseFieldAttributes(Reader, RadioButton)
                    Select Case Reader.Name.ToLower
                        Case "valueindex"
                            RadioButton.ValueIndex = Reader.Value
                        Case "valuelist"
                            ' Each comma-separated part becomes one value, so A,B,C adds three.
                            RadioButton.ValueList.AddRange(Reader.Value.Split(","))
                    End Select
                Loop
                Return RadioButton


            Case FormControlTypeEnum.CheckBox
                Dim CheckBox As New CheckBoxFormControl(subarea, Name)
                Do While Reader.MoveToNextAttribute
                    ReadBaseFieldAttributes(Reader, CheckBox)
                    Select Case Reader.Name.ToLower
                        Case "text"
                            CheckBox.Text = Reader.Value
                        Case "checked"
                            CheckBox.Checked = Reader.Value
                    End Select
                Loop
                Return CheckBox

            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Adds one item per DropDownListItem element, in file order, to a drop-down control; for any
    ''' other control type the element is ignored.
    ''' </summary>
    Private Sub ReadDropDownListAttributes(ByVal Reader As Xml.XmlReader, ByVal FormControl As BasicFormControl, ByVal InsightReportDesign As InsightReportBase)
        Dim DropDownListItem As New DropDownFormControl.FormsControlDropDownListItem
        Select Case FormControl.FormControlType
            Case FormControlTypeEnum.DropDown

                Do While Reader.MoveToNextAttribute
                    Select Case Reader.Name.ToLower
                        Case "valuetext"
                            DropDownListItem.ValueText = Reader.Value
                        Case "displaytext"
                            DropDownListItem.DisplayText = Reader.Value
                    End Select
                Loop
                DirectCast(FormControl, DropDownFormControl).ValueList.Add(DropDownListItem)
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Reads a Shape child element. Values are first gathered into locals, and the shape class is
    ''' chosen at the end from ShapeType. The border stroke starts as black when the attribute is
    ''' absent, and Nothing is returned when no shape case matches.
    ''' </summary>
    Private Function ReadShapeAttributes(ByVal Reader As Xml.XmlReader, ByVal subarea As SubArea, ByVal Name As String) As DisplayObject
        Dim ShapeType As ShapeTypeEnum
        Dim LineShapeType As LineShapeTypeEnum = Nothing

        Dim ChartBorder As Boolean
        Dim BorderStrokeThickness As Short
        Dim RadiusX As Short
        Dim RadiusY As Short

        Dim BottomSubArea As String = ""
        Dim BottomVertOffset As Integer = 0

        Dim BorderStroke As New SolidColorBrush(CType(ColorConverter.ConvertFromString("Black"), System.Windows.Media.Color))

        Dim ChartSetting As New Insight.Chart.ChartSetting

        Reader.Read()
        Do While Reader.MoveToNextAttribute
            Select Case Reader.Name.ToLower
                Case "bottomarea" 'Removed at version 3
                    If DefinitionXMLVersion < 3 Then BottomSubArea = Reader.Value
                Case "bottomsubarea"
                    BottomSubArea = Reader.Value
                Case "bottomvertoffset"
                    BottomVertOffset = Reader.Value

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

                        Case Else
                            LineShapeType = LineShapeTypeEnum.Free
                    End Select

                Case "radiusx"
                    RadiusX = Reader.Value

                Case "radiusy"
                    RadiusY = Reader.Value
                Case "chartborder"
                    ChartBorder = Reader.Value
                Case "borderstrokethickness"
                    BorderStrokeThickness = Reader.Value
                Case "borderstroke"
                    BorderStroke = New SolidColorBrush(CType(ColorConverter.ConvertFromString(Reader.Value), System.Windows.Media.Color))
                Case Else
                    ' Attributes the shape does not know are treated as chart settings only once
                    ' shapetype chart has been read, which holds because the save writes ShapeType
                    ' first.
                    If ShapeType = ShapeTypeEnum.Chart Then ChartSetting.ReadAttributes(Reader)
            End Select

        Loop


        ' Before version 7, the page and report headers and footers were referred to by names with
        ' an extra suffix. These lines map them onto the current names, such as __PageFooter and
        ' __ReportHeader, that ReadXMLLevel assigns.
        If DefinitionXMLVersion < 7 Then
            If BottomSubArea = "__PageHeader_Footer" Then BottomSubArea = "__PageFooter"
            If BottomSubArea = "__PageHeader_Header" Then BottomSubArea = "__PageHeader"

            If BottomSubArea = "__ReportFooter_Footer" Then BottomSubArea = "__ReportFooter"
            If BottomSubArea = "__ReportHeader_Header" Then BottomSubArea = "__ReportHeader"


        End If

        Reader.MoveToElement()

        Select Case ShapeType
            Case ShapeTypeEnum.Line
                Dim LineShape As New LineShape(subarea, Name)
                LineShape.BottomSubArea = BottomSubArea
                LineShape.BottomVertOffset = BottomVertOffset
                LineShape.ShapeType = ShapeType
                LineShape.LineShapeType = LineShapeType
                Return LineShape

            Case ShapeTypeEnum.Rectangle
                Dim RectangleShape As New RectangleShape(subarea, Name)
                RectangleShape.BottomSubArea = BottomSubArea
                RectangleShape.BottomVertOffset = BottomVertOffset

                RectangleShape.ShapeType = ShapeType
                RectangleShape.RadiusX = RadiusX
                RectangleShape.RadiusY = RadiusY
                Return RectangleShape

            Case ShapeTypeEnum.Chart
                Dim ChartShape As New ChartShape(subarea, Name)
                ChartShape.BottomSubArea = BottomSubArea
                ChartShape.BottomVertOffset = BottomVertOffset
                ChartShape.ShapeType = ShapeType
                ChartShape.ChartBorder = ChartBorder
                ChartShape.BorderStroke = BorderStroke
                ChartShape.BorderStrokeThickness = BorderStrokeThickness

                ChartShape.ChartSetting = ChartSetting
                Return ChartShape


            Case Else
                Return Nothing
        End Select
    End Function


    ''' <summary>
    ''' Returns to the DisplayObject element, looks for a descendant named Image, matched
    ''' case-sensitively, and reads its key attributes; if none is found, the key stays as the
    ''' object name.
    ''' </summary>
    Private Sub ReadImageAttributes(ByVal Reader As Xml.XmlReader, ByRef Image As ImageDisplay)
        Reader.MoveToElement()
        If Reader.ReadToDescendant("Image") Then

            Do While Reader.MoveToNextAttribute
                Select Case Reader.Name.ToLower
                    Case "imagename", "imagekey"
                        Image.ImageKey = Reader.Value
                End Select
            Loop
        End If
    End Sub


    ''' <summary>
    ''' Steps onto the nested SubReport element, reads the subreport settings from its attributes,
    ''' and returns to the element so that its depth can be used to read the subreport body.
    ''' </summary>
    Private Sub ReadSubReportAttributes(ByVal SubInsightReportDesign As InsightSubReport, ByVal Reader As Xml.XmlReader)
        Reader.Read()
        Do While Reader.MoveToNextAttribute
            Select Case Reader.Name.ToLower
                Case "topmargin"
                    SubInsightReportDesign.TopMargin = Reader.Value
                Case "bottommargin"
                    SubInsightReportDesign.BottomMargin = Reader.Value
                Case "leftmargin"
                    SubInsightReportDesign.LeftMargin = Reader.Value
                Case "rightmargin"
                    SubInsightReportDesign.RightMargin = Reader.Value
                Case "background"
                    SubInsightReportDesign.Background = New SolidColorBrush(CType(ColorConverter.ConvertFromString(Reader.Value), System.Windows.Media.Color))
                Case "datamember"
                    SubInsightReportDesign.DataMember = Reader.Value
                Case "pageborder"
                    SubInsightReportDesign.PageBorder = CType(CInt(Reader.Value), ReportTypes.PageBorderTypeEnum)

                Case "pageborderstroke"
                    SubInsightReportDesign.PageBorderStroke = New SolidColorBrush(CType(ColorConverter.ConvertFromString(Reader.Value), System.Windows.Media.Color))

                Case "linkfilter"
                    SubInsightReportDesign.LinkFilter = Reader.Value
            End Select
        Loop
        Reader.MoveToElement()
    End Sub

    ''' <summary>
    ''' Applies the attribute the reader is currently on to a field; callers offer it every
    ''' attribute, and unknown names are ignored. Font weight is Bold only for the text bold;
    ''' anything else gives Normal. Visible accepts formula as in the subarea reader, while
    ''' HideIfDuplicated always takes the text as its default.
    ''' </summary>
    Private Sub ReadBaseFieldAttributes(ByVal Reader As Xml.XmlReader, ByRef BaseField As BaseField)
        Select Case Reader.Name.ToLower
            Case "fontfamilyname"
                BaseField.FontFamilyName = Reader.Value
            Case "fontsize"
                BaseField.FontSize = Reader.Value
            Case "fontstyle"
                Select Case Reader.Value.ToLower
                    Case "normal"
                        BaseField.FontStyle = FontStyles.Normal
                    Case "italic"
                        BaseField.FontStyle = FontStyles.Italic
                    Case "oblique"
                        BaseField.FontStyle = FontStyles.Oblique
                End Select

            Case "fontweight"
                Select Case Reader.Value.ToLower
                    Case "bold"
                        BaseField.FontWeight = FontWeights.Bold
                    Case Else
                        BaseField.FontWeight = FontWeights.Normal
                End Select

            Case "topborder"
                BaseField.TopBorder = Reader.Value
            Case "bottomborder"
                BaseField.BottomBorder = Reader.Value
            Case "leftborder"
                BaseField.LeftBorder = Reader.Value
            Case "rightborder"
                BaseField.RightBorder = Reader.Value
            Case "textalignment"
                BaseField.TextAlignment = Reader.Value
            Case "format"
                BaseField.Format = Reader.Value
            Case "borderstrokethickness"
                BaseField.BorderStrokeThickness = CType(Reader.Value, Double)
            Case "borderstroke"
                BaseField.BorderStroke = New SolidColorBrush(CType(ColorConverter.ConvertFromString(Reader.Value), System.Windows.Media.Color))

            Case "heightcangrow"
                BaseField.HeightCanGrow = Reader.Value

            Case "widthcangrow"
                BaseField.WidthCanGrow = Reader.Value
            Case "multiline"
                BaseField.MultiLine = Reader.Value
            Case "textdecoration"
                BaseField.TextDecoration = CByte(Reader.Value)
            Case "datatype"
                If Reader.Value = "System.Integer" Then
                    ' Type.GetType returns Nothing for a name it cannot resolve, so an
                    ' unrecognised data type leaves the field with no type.
                    BaseField.DataType = System.Type.GetType("System.Int32")
                Else
                    BaseField.DataType = System.Type.GetType(Reader.Value)
                End If
            Case "maxcharacters"
                BaseField.MaxCharacters = CInt(Reader.Value)
            Case "isrtf"
                BaseField.isRTF = Reader.Value
            Case "isxml"
                BaseField.isXML = Reader.Value

            Case "evaluateduring"
                BaseField.EvaluateDuring = CType(Reader.Value, ReportStageEnum)
            Case "angle"
                BaseField.Angle = CInt(Reader.Value)

            Case "visible"
                If Reader.Value.ToLower = "formula" Then
                    BaseField.Visible = New BooleanFormula(BaseField, "Visible", True)
                Else
                    BaseField.Visible = New BooleanFormula(BaseField, "Visible", Reader.Value)
                End If

            Case "hideifduplicated"
                BaseField.HideIfDuplicated = New BooleanFormula(BaseField, "HideIfDuplicated", Reader.Value)

        End Select
    End Sub

    ''' <summary>
    ''' Adds one local field definition to the report. The type defaults to String. An empty or
    ''' missing value becomes 0 for Decimal and an empty string for String, and stays Nothing for
    ''' other types. Three attribute names are accepted for the value.
    ''' </summary>
    Private Sub ReadLocalFieldDefinition(ByVal Reader As Xml.XmlReader, ByVal InsightReportDesign As InsightReportBase)
        Dim Name As String = ""
        Dim DataValue As Object = Nothing
        Dim DataType As Type = GetType(String)
        Do While Reader.MoveToNextAttribute

            Select Case Reader.Name.ToLower
                Case "name"
                    Name = Reader.Value
                Case "datatype"
                    DataType = System.Type.GetType(Reader.Value)
                Case "defaultdatavalue", "datavalue", "data"
                    If Reader.Value <> "" Then
                        DataValue = Reader.Value
                    End If
            End Select
        Loop

        If DataType Is GetType(Decimal) And DataValue Is Nothing Then
            DataValue = 0
        ElseIf DataType Is GetType(String) And DataValue Is Nothing Then
            DataValue = ""
        End If
        Dim LocalFieldDefinition As New LocalFieldDefinition(DataType, DataValue)

        InsightReportDesign.asReport.LocalFieldDefinitions.Add(Name, LocalFieldDefinition)

        Reader.MoveToElement()
    End Sub

    ''' <summary>
    ''' Adds one formula field definition with an empty formula. Its text is filled in when
    ''' ReadFormula meets a formula with the same name and no property name, which the save places
    ''' in the later Formulas element.
    ''' </summary>
    Private Sub ReadFormulaFieldDefinition(ByVal Reader As Xml.XmlReader, ByVal InsightReportDesign As InsightReportBase)
        Dim Name As String = ""
        Dim DataType As Type = GetType(String)
        Do While Reader.MoveToNextAttribute

            Select Case Reader.Name.ToLower
                Case "name"
                    Name = Reader.Value
                Case "datatype"
                    DataType = System.Type.GetType(Reader.Value)
            End Select
        Loop

        Dim FormulaFieldDefinition As New FormulaFieldDefinition(DataType, "")

        InsightReportDesign.FormulaFieldDefinitions.Add(Name, FormulaFieldDefinition)

        Reader.MoveToElement()
    End Sub

    ''' <summary>
    ''' Adds one image to the primary report's image list. The key may come from name or key, and
    ''' the type from its file-type name, with BMP when missing. The bytes come from the
    ''' comma-separated decimal list, so 1,2,255 becomes the three bytes 1, 2 and 255.
    ''' </summary>
    Private Sub ReadImages(ByVal Reader As Xml.XmlReader, ByVal InsightReportDesign As InsightReportBase)

        Dim Key As String = ""
        Dim ImageName As String = ""
        Dim ImageBinary As String = ""
        Dim ImageType As ImageTypeEnum = ImageTypeEnum.BMP

        Do While Reader.MoveToNextAttribute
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
        Loop
        'Workaround for early bug
        If ImageName = "" Then
            ImageName = Key
        End If

        ' An image read while the design is a template with a parent, as OpenTemplateDesign sets
        ' up, is marked as coming from the template, so the report's save skips it.
        Dim ImageFromTemplate As Boolean = False
        If InsightReportDesign.isTemplate And InsightReportDesign.Parent IsNot Nothing Then
            ImageFromTemplate = True
        End If

        ' An image without binary data is still registered with its name and type and no bytes.
        If ImageBinary = "" Then
            InsightReportDesign.PrimaryReport.AvailableImages.Add(Key, New ReportImage(ImageType, ImageName, ImageFromTemplate, Nothing))
        Else
            Dim ImageList = ImageBinary.Split(",")
            ' The array has one slot per comma-separated part. CByte throws for any part outside 0
            ' to 255; ReadXMLLevel then shows the error, and the image is not added.
            Dim ImageArray(0 To ImageList.Length - 1) As Byte
            Dim i As Integer
            For i = 0 To ImageList.Length - 1
                ImageArray(i) = CByte(ImageList(i))
            Next

            InsightReportDesign.PrimaryReport.AvailableImages.Add(Key, New ReportImage(ImageType, ImageName, ImageFromTemplate, ImageArray))

        End If

        Reader.MoveToElement()
    End Sub

    ''' <summary>
    ''' Reads the Text attribute of the SQL element into the report's query.
    ''' </summary>
    Private Sub ReadSQLAttributes(ByVal Reader As Xml.XmlReader, ByVal InsightReportDesign As InsightReport)
        Do While Reader.MoveToNextAttribute
            Select Case Reader.Name.ToLower
                Case "text"
                    InsightReportDesign.SQL = Reader.Value
            End Select
        Loop
        Reader.MoveToElement()
    End Sub
    ''' <summary>
    ''' Reads the Publish element. The document key first takes the report's name and is replaced
    ''' only if the file has the attribute. Older attribute names for the contact column and contact
    ''' type are accepted too.
    ''' </summary>
    Private Sub ReadPublishAttributes(ByVal Reader As Xml.XmlReader, ByVal InsightReportDesign As InsightReport)
        InsightReportDesign.PublishDocumentKey = InsightReportDesign.Name
        Do While Reader.MoveToNextAttribute
            Select Case Reader.Name.ToLower
                Case "publishuseridcolumn", "publishcontactidcolumn"
                    InsightReportDesign.PublishContactIDColumn = Reader.Value

                Case "publishemailcolumn"
                    InsightReportDesign.PublishEmailColumn = Reader.Value

                Case "publishsmscolumn"
                    InsightReportDesign.PublishSMSColumn = Reader.Value

                Case "publishdocumentkey"
                    InsightReportDesign.PublishDocumentKey = Reader.Value

                Case "publishusertype", "publishdocumentcontacttype"
                    InsightReportDesign.asReport.PublishDocumentContactType = Reader.Value

            End Select
        Loop
        Reader.MoveToElement()
    End Sub


    ''' <summary>
    ''' Attaches one saved formula to its target, trying in order: a report's local field
    ''' definition, which is turned into a formula field definition; a formula field definition,
    ''' when there is no property name; then a formula property of an area, a subarea and finally a
    ''' display object. An empty element type, as in older files, lets every step be tried. A named
    ''' type restricts the earlier steps, but the display-object step runs whenever nothing has
    ''' matched. The matched property is replaced by a new formula built from the saved default and
    ''' text.
    ''' </summary>
    Private Sub ReadFormula(ByVal Reader As Xml.XmlReader, ByVal InsightReportDesign As InsightReportBase)
        Dim ReportElementName As String = ""
        Dim PropertyName As String = ""
        Dim DefaultValue As Object = Nothing
        Dim Formula As String = ""
        Dim ReportElementType As String = ""

        Do While Reader.MoveToNextAttribute
            Select Case Reader.Name.ToLower
                Case "reportelementname", "formulaname"
                    ReportElementName = Reader.Value
                Case "reportelementtype"
                    ReportElementType = Reader.Value
                Case "propertyname"
                    PropertyName = Reader.Value
                Case "default"
                    DefaultValue = Reader.Value
            End Select
        Loop
        ' Steps into the element's content. For a formula saved as CDATA, this is the text
        ' node whose Value is the formula. An empty element (older files) has no text.
        Reader.MoveToElement()
        If Not Reader.IsEmptyElement Then
            Reader.Read()
            Formula = Reader.Value
        End If
        Dim MatchedFieldDefinition As Boolean = False

        If InsightReportDesign.isReport Then
            'Local Field
            If ReportElementType = "" Or ReportElementType = "Tortenix.Insight.LocalField" Then
                ' A local field definition that has a formula is converted: it is removed from the
                ' local definitions, and a formula field definition with the same name and type,
                ' holding this formula text, takes its place. The loop ends straight after the
                ' removal.
                For Each Key In InsightReportDesign.asReport.LocalFieldDefinitions.Keys
                    If ReportElementName = Key Then
                        MatchedFieldDefinition = True
                        Dim Definition As FormulaFieldDefinition = New FormulaFieldDefinition(InsightReportDesign.asReport.LocalFieldDefinitions(Key).DataType, Formula)
                        InsightReportDesign.asReport.LocalFieldDefinitions.Remove(Key)
                        InsightReportDesign.FormulaFieldDefinitions.Add(Key, Definition)
                        Exit For
                    End If
                Next
            End If
        End If
        'Field Definition Calculated Field
        If ReportElementType = "" Or ReportElementType = "Tortenix.Insight.BaseFormula" Then
            ' A formula with no property name belongs to the formula field definition of that
            ' name.
            If Not MatchedFieldDefinition And PropertyName = "" Then
                For Each Key In InsightReportDesign.FormulaFieldDefinitions.Keys
                    If ReportElementName = Key Then
                        InsightReportDesign.FormulaFieldDefinitions(Key).Formula = Formula
                        MatchedFieldDefinition = True
                        Exit For
                    End If
                Next
            End If
        End If


        If Not MatchedFieldDefinition Then
            'First check for a matching Area for the report element
            If ReportElementType = "" Or ReportElementType = "Tortenix.Insight.AreaBase" Or ReportElementType = "Tortenix.Insight.Detail" Or ReportElementType = "Tortenix.Insight.Footer" Or ReportElementType = "Tortenix.Insight.Header" Then
                ' For example, ReportElementName Customer_Header with PropertyName Visible finds
                ' the band's header area, and its Visible property is replaced by a BooleanFormula
                ' holding the saved default and formula text. A matching property name ends the
                ' search even when the property is not of a formula type.
                Dim Area As AreaBase
                Area = ReportShared.FindArea(InsightReportDesign, ReportElementName)
                If Area IsNot Nothing Then
                    ' Properties are taken from the AreaBase class, the same class the save
                    ' reflects over, so only properties public on AreaBase are matched.
                    Dim Properties As Reflection.PropertyInfo() = GetType(AreaBase).GetProperties()
                    Dim count As Integer = 0
                    Do While count < Properties.Length
                        Dim prop As Reflection.PropertyInfo = Properties(count)

                        If PropertyName = prop.Name Then

                            Dim t As Type = prop.PropertyType

                            If prop.PropertyType.BaseType Is GetType(BaseFormula) Then
                                If prop.PropertyType Is GetType(BooleanFormula) Then
                                    GetType(AreaBase).GetProperty(prop.Name).SetValue(Area, New BooleanFormula(Area, PropertyName, DefaultValue, Formula), Nothing)
                                Else
                                    GetType(AreaBase).GetProperty(prop.Name).SetValue(Area, New BaseFormula(Area, PropertyName, prop.PropertyType, DefaultValue, Formula), Nothing)
                                End If
                            End If


                            MatchedFieldDefinition = True
                            Exit Do
                        End If
                        count += 1
                    Loop
                End If
            End If
        End If

        If Not MatchedFieldDefinition Then
            ' The same lookup by subarea name, over the SubArea class's properties.
            If ReportElementType = "" Or ReportElementType = "Tortenix.Insight.SubArea" Then
                Dim SubArea As SubArea
                SubArea = ReportShared.FindSubArea(InsightReportDesign, ReportElementName)
                If SubArea IsNot Nothing Then
                    Dim Properties As Reflection.PropertyInfo() = GetType(SubArea).GetProperties()
                    Dim count As Integer = 0
                    Do While count < Properties.Length
                        Dim prop As Reflection.PropertyInfo = Properties(count)

                        If PropertyName = prop.Name Then

                            Dim t As Type = prop.PropertyType

                            If prop.PropertyType.BaseType Is GetType(BaseFormula) Then
                                If prop.PropertyType Is GetType(BooleanFormula) Then
                                    GetType(SubArea).GetProperty(prop.Name).SetValue(SubArea, New BooleanFormula(SubArea, PropertyName, DefaultValue, Formula), Nothing)
                                Else
                                    GetType(SubArea).GetProperty(prop.Name).SetValue(SubArea, New BaseFormula(SubArea, PropertyName, prop.PropertyType, DefaultValue, Formula), Nothing)
                                End If
                            End If


                            MatchedFieldDefinition = True
                            Exit Do
                        End If
                        count += 1
                    Loop
                End If

            End If
        End If


        'If not Found then go for DisplayObject
        If Not MatchedFieldDefinition Then
            ' Reached when nothing earlier matched, whatever the element type. It searches display
            ' objects by name, and it also handles properties typed as PropertyFormula.
            Dim DisplayObject As DisplayObject = ReportShared.FindDisplayObject(InsightReportDesign, ReportElementName)

            Dim Properties As Reflection.PropertyInfo() = GetType(DisplayObject).GetProperties()
            Dim count As Integer = 0
            Do While count < Properties.Length
                Dim prop As Reflection.PropertyInfo = Properties(count)
                If PropertyName = prop.Name Then
                    Dim t As Type = prop.PropertyType

                    If prop.PropertyType.BaseType Is GetType(BaseFormula) Then
                        If prop.PropertyType Is GetType(BooleanFormula) Then
                            GetType(DisplayObject).GetProperty(prop.Name).SetValue(DisplayObject, New BooleanFormula(DisplayObject, PropertyName, DefaultValue, Formula), Nothing)
                        ElseIf prop.PropertyType Is GetType(PropertyFormula) Then
                            GetType(DisplayObject).GetProperty(prop.Name).SetValue(DisplayObject, New PropertyFormula(DisplayObject, PropertyName, DefaultValue, Formula), Nothing)

                        Else
                            GetType(DisplayObject).GetProperty(prop.Name).SetValue(DisplayObject, New BaseFormula(DisplayObject, PropertyName, prop.PropertyType, DefaultValue, Formula), Nothing)
                        End If
                    End If
                    Exit Do
                End If
                count += 1
            Loop

        End If

        Reader.MoveToElement()
    End Sub


    ''' <summary>
    ''' Splits the saved column at the first dot. For Orders.Date, IndexOf gives 6, so Mid from
    ''' position 1 for 6 characters gives Orders and Mid from position 8 gives Date. A value with no
    ''' dot gets an empty table name.
    ''' </summary>
    Private Sub ReadOrderByAttributes(ByVal Reader As Xml.XmlReader, ByVal InsightReportDesign As InsightReportBase)
        Do While Reader.MoveToNextAttribute
            Select Case Reader.Name.ToLower
                Case "datacolumn"
                    Dim iPos As Integer = Reader.Value.IndexOf(".")
                    If iPos >= 0 Then
                        InsightReportDesign.OrderBy.Add(New CoreV4.TableColumnPair(Mid(Reader.Value, 1, iPos), Mid(Reader.Value, iPos + 2)))
                    Else
                        InsightReportDesign.OrderBy.Add(New CoreV4.TableColumnPair("", Reader.Value))
                    End If
            End Select
        Loop
        Reader.MoveToElement()
    End Sub

    ''' <summary>
    ''' Files before version 3 named the area a shape ended in. This walks the page areas, then each
    ''' segment's header, footer and details down the chain of first child bands, and rewrites each
    ''' such name to the name of that area's first subarea, so __ReportFooter becomes the name of
    ''' the report footer's first subarea.
    ''' </summary>
    Private Sub ConvertFromPreVersion3(ByVal InsightReportDesign As InsightReportShared)
        'No longer possible to have floating shapes, convert to be area.
        ConvertPre3UpdateShapes(InsightReportDesign.PageHeader)
        ConvertPre3UpdateShapes(InsightReportDesign.PageFooter)

        Dim Segment As SegmentBase = InsightReportDesign
        Do Until Segment Is Nothing
            ConvertPre3UpdateShapes(Segment.Header)
            ConvertPre3UpdateShapes(Segment.Footer)
            For Each CurDetail In Segment.Details
                ConvertPre3UpdateShapes(CurDetail)
            Next

            If Segment.ChildBands.Count <> 0 Then
                Segment = Segment.ChildBands.Item(0)
            Else
                Segment = Nothing
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Only the first subarea is examined, which for a converted pre-version-3 file is the only
    ''' one. A shape whose bottom name matches no area is left unchanged.
    ''' </summary>
    Private Sub ConvertPre3UpdateShapes(ByVal Area As AreaBase)


        If Area.SubAreas.Count <> 0 Then
            'Update each shape area to use subarea
            For Each Shape In Area.SubAreas(0).DisplayObjects
                If Shape.DisplayObjectType = DisplayObjectTypeEnum.Shape Then

                    Dim BasicShape As BasicShape = DirectCast(Shape, BasicShape)
                    Dim BottomArea As AreaBase
                    BottomArea = ReportShared.FindArea(BasicShape.Report, BasicShape.BottomSubArea)
                    If BottomArea IsNot Nothing Then
                        BasicShape.BottomSubArea = BottomArea.SubAreas(0).Name
                    End If
                End If
            Next
        End If

    End Sub


    ''' <summary>
    ''' Walks the same areas as the pre-version-3 step, running the formula conversion on each area
    ''' before the local-field one. ReadFormula has already moved local definitions that had
    ''' formulas into formula definitions, so fields naming them become formula fields first. Any
    ''' data field still naming a remaining local definition then becomes a local field.
    ''' </summary>
    Private Sub ConvertFromPreVersion4(ByVal InsightReportDesign As InsightReportShared)
        ConvertPre4UpdateFormulas(InsightReportDesign.PageHeader, InsightReportDesign)
        ConvertPre4UpdateFormulas(InsightReportDesign.PageFooter, InsightReportDesign)
        ConvertPre4UpdateLocalFields(InsightReportDesign.PageHeader, InsightReportDesign)
        ConvertPre4UpdateLocalFields(InsightReportDesign.PageFooter, InsightReportDesign)

        Dim Segment As SegmentBase = InsightReportDesign
        Do Until Segment Is Nothing
            ConvertPre4UpdateFormulas(Segment.Header, InsightReportDesign)
            ConvertPre4UpdateFormulas(Segment.Footer, InsightReportDesign)
            ConvertPre4UpdateLocalFields(Segment.Header, InsightReportDesign)
            ConvertPre4UpdateLocalFields(Segment.Footer, InsightReportDesign)
            For Each CurDetail In Segment.Details
                ConvertPre4UpdateFormulas(CurDetail, InsightReportDesign)
                ConvertPre4UpdateLocalFields(CurDetail, InsightReportDesign)
            Next

            If Segment.ChildBands.Count <> 0 Then
                Segment = Segment.ChildBands.Item(0)
            Else
                Segment = Nothing
            End If
        Loop
    End Sub


    ''' <summary>
    ''' In the first subarea, finds local fields whose local name, and data fields whose column,
    ''' matches a formula field definition. Each is replaced by a formula field with the same name
    ''' and parent, which takes over its field settings and offsets. Matches are collected first
    ''' because the list cannot change while it is being enumerated. The replacements are added at
    ''' the end, so the order of objects in the list changes.
    ''' </summary>
    Private Sub ConvertPre4UpdateFormulas(ByVal Area As AreaBase, ByVal InsightReportDesign As InsightReportShared)
        If InsightReportDesign.FormulaFieldDefinitions.Count = 0 Then Exit Sub
        If Area.SubAreas.Count = 0 Then Exit Sub
        'Find all display objects which contain a formula name
        Dim DisplayObjectToConvert As New List(Of DisplayObject)
        Dim DisplayObject As DisplayObject
        For Each DisplayObject In Area.SubAreas(0).DisplayObjects
            If DisplayObject.DisplayObjectType = DisplayObjectTypeEnum.LocalField Then
                Dim LocalField As LocalField = DirectCast(DisplayObject, LocalField)
                If InsightReportDesign.FormulaFieldDefinitions.ContainsKey(LocalField.LocalFieldName) Then
                    DisplayObjectToConvert.Add(DisplayObject)
                End If
            End If

            If DisplayObject.DisplayObjectType = DisplayObjectTypeEnum.DataField Then
                Dim DataField As DataField = DirectCast(DisplayObject, DataField)
                If InsightReportDesign.FormulaFieldDefinitions.ContainsKey(DataField.DataColumn) Then
                    DisplayObjectToConvert.Add(DisplayObject)
                End If
            End If
        Next

        Dim OriginalDisplayObject As DisplayObject
        For Each OriginalDisplayObject In DisplayObjectToConvert
            Dim NewFormulaField As FormulaField
            Area.SubAreas(0).DisplayObjects.Remove(OriginalDisplayObject)

            'Create a new FormulaField
            NewFormulaField = New FormulaField(OriginalDisplayObject.Parent, OriginalDisplayObject.Name)

            If OriginalDisplayObject.DisplayObjectType = DisplayObjectTypeEnum.LocalField Then
                DirectCast(OriginalDisplayObject, LocalField).CloneBaseField(NewFormulaField)
                NewFormulaField.FormulaName = DirectCast(OriginalDisplayObject, LocalField).LocalFieldName

            ElseIf OriginalDisplayObject.DisplayObjectType = DisplayObjectTypeEnum.DataField Then
                DirectCast(OriginalDisplayObject, DataField).CloneBaseField(NewFormulaField)
                NewFormulaField.FormulaName = DirectCast(OriginalDisplayObject, DataField).DataColumn

            End If
            NewFormulaField.VertOffset = OriginalDisplayObject.VertOffset
            NewFormulaField.HorizOffset = OriginalDisplayObject.HorizOffset
            Area.SubAreas(0).DisplayObjects.Add(NewFormulaField)
        Next
    End Sub

    ''' <summary>
    ''' The same replacement for data fields whose column matches a local field definition; they
    ''' become local fields using that column as the local field name.
    ''' </summary>
    Private Sub ConvertPre4UpdateLocalFields(ByVal Area As AreaBase, ByVal InsightReportDesign As InsightReportShared)
        If InsightReportDesign.asReport.LocalFieldDefinitions.Count = 0 Then Exit Sub
        If Area.SubAreas.Count = 0 Then Exit Sub
        Dim DisplayObjectToConvert As New List(Of DisplayObject)
        Dim DisplayObject As DisplayObject
        For Each DisplayObject In Area.SubAreas(0).DisplayObjects
            If DisplayObject.DisplayObjectType = DisplayObjectTypeEnum.DataField Then
                Dim DataField As DataField = DirectCast(DisplayObject, DataField)
                If InsightReportDesign.asReport.LocalFieldDefinitions.ContainsKey(DataField.DataColumn) Then
                    DisplayObjectToConvert.Add(DisplayObject)
                End If
            End If
        Next

        Dim OriginalDisplayObject As DisplayObject
        For Each OriginalDisplayObject In DisplayObjectToConvert
            Dim NewLocalField As LocalField
            Area.SubAreas(0).DisplayObjects.Remove(OriginalDisplayObject)

            NewLocalField = New LocalField(OriginalDisplayObject.Parent, OriginalDisplayObject.Name)

            DirectCast(OriginalDisplayObject, DataField).CloneBaseField(NewLocalField)
            NewLocalField.LocalFieldName = DirectCast(OriginalDisplayObject, DataField).DataColumn


            NewLocalField.VertOffset = OriginalDisplayObject.VertOffset
            NewLocalField.HorizOffset = OriginalDisplayObject.HorizOffset
            Area.SubAreas(0).DisplayObjects.Add(NewLocalField)
        Next
    End Sub

#End Region
End Class
