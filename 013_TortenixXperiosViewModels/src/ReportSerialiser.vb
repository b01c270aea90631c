''' <summary>
''' Turns report, template and sub-report designs into indented XML and rebuilds designs from that
''' XML. On the write side each entry point opens a Report or Template root and calls
''' SerializeReport, which walks the areas, the first detail and the first band chain, then appends
''' a Formulas block gathered by reflection. On the read side ReadReportAttributes and the recursive
''' ReadXMLLevel dispatch on lower-cased element names, building areas, sub-areas and display
''' objects under the element passed in. Instance fields carry per-pass state: the image switch for
''' writing, the definition version that picks upgrade rules, and the counter naming generated
''' sub-areas.
''' </summary>
Public Class ReportSerialiser
    ''' <summary>
    ''' Set by each writing entry point before SerializeReport runs and read only by the Images
    ''' block there. SerialiseCustomDefinition and SaveDesign always set it True; only
    ''' SaveDesignAsString can turn it off, which leaves the Images element out of the output.
    ''' </summary>
    Dim SerialiseImages As Boolean
    ''' <summary>
    ''' Starts at 1, so a definition with no definitionxmlversion attribute is read under every
    ''' legacy rule in this reader (the checks below 3, 5, 7 and 8). ReadReportAttributes overwrites
    ''' it from the root attribute, and the value then stays for the rest of this instance's
    ''' reading.
    ''' </summary>
    Dim DefinitionXMLVersion As Short = 1
    ''' <summary>
    ''' Counter for the names given to sub-areas this reader creates itself. Each use appends the
    ''' current value and then increments, so on a fresh instance the first generated sub-area is
    ''' "SubArea_1001" and the next "SubArea_1002". The count is per instance and restarts at 1001
    ''' for each new serialiser.
    ''' </summary>
    Dim NextSubAreaID As Integer = 1001
    ''' <summary>
    ''' Stamped on every report or template root as DefinitionXMLVersion when writing. The reader's
    ''' upgrade checks only apply when the stored version is below 3, 5, 7 or 8, so a file written
    ''' with this value takes none of them.
    ''' </summary>
    Const CurDefinitionXMLVersion As Short = 8

    ''' <summary>
    ''' Builds the whole definition in memory and returns the XML as a byte array in the writer's
    ''' default UTF-8 encoding. Images are always included. The root element name follows the
    ''' runtime type: an InsightReportTemplate gives "Template", anything else "Report"; the reader
    ''' accepts either name case-insensitively.
    ''' </summary>
    Public Function SerialiseCustomDefinition(FileName As String, InsightReportDesign As InsightReportBase) As Byte()
        SerialiseImages = True

        Dim XMLSettings As New Xml.XmlWriterSettings
        XMLSettings.Indent = True
        XMLSettings.IndentChars = "    "
        Dim MemoryStream As New System.IO.MemoryStream
        ' The writer wraps the MemoryStream; nothing reaches the stream's buffer until the writer
        ' is flushed or closed below.
        Dim CustomDefinitionWriter As Xml.XmlWriter = Xml.XmlWriter.Create(MemoryStream, XMLSettings)
        If TypeOf (InsightReportDesign) Is InsightReportTemplate Then
            CustomDefinitionWriter.WriteStartElement("Template")
        Else
            CustomDefinitionWriter.WriteStartElement("Report")
        End If


        SerializeReport(CustomDefinitionWriter, InsightReportDesign)
        CustomDefinitionWriter.WriteFullEndElement()
        ' Flush and Close push the writer's buffered text into the MemoryStream; reading ToArray
        ' before this would return a truncated or empty definition.
        CustomDefinitionWriter.Flush()
        CustomDefinitionWriter.Close()
        Return MemoryStream.ToArray
    End Function
    ''' <summary>
    ''' Writes the definition to the file at FileName. Failures while creating the writer are shown
    ''' to the user and the method returns without writing; failures during serialisation close the
    ''' writer and are rethrown to the caller, so a partly written file can remain on disk.
    ''' </summary>
    Public Sub SaveDesign(FileName As String, InsightReportDesign As InsightReportBase)
        SerialiseImages = True

        Dim XMLSettings As New Xml.XmlWriterSettings
        XMLSettings.Indent = True
        XMLSettings.IndentChars = "    "
        Dim CustomDefinitionWriter As Xml.XmlWriter = Nothing
        ' Only the writer creation is guarded here. UnauthorizedAccessException is caught before
        ' the general handler so a denied location gets its own message instead of the raw
        ' exception text.
        Try
            If FileName = "" Then
                'If this a custom style, then get the xml to serialise it onto
                CustomDefinitionWriter = Xml.XmlWriter.Create(New System.IO.StringWriter, XMLSettings)
            Else
                'Get the XML for the report design
                CustomDefinitionWriter = Xml.XmlWriter.Create(FileName, XMLSettings)
            End If

        Catch UnauthorisedEx As UnauthorizedAccessException
            BaseViewModel.DisplayErrorMessage("Save Design", "You do not have access to save the design in this location", True)
            Return
        Catch ex As Exception
            BaseViewModel.DisplayErrorMessage("Save Design", ex, True)
            Return
        End Try

        ' Root element chosen by runtime type exactly as in SerialiseCustomDefinition, so files
        ' from either path are read back the same way.
        If TypeOf (InsightReportDesign) Is InsightReportTemplate Then
            CustomDefinitionWriter.WriteStartElement("Template")
        Else
            CustomDefinitionWriter.WriteStartElement("Report")
        End If

        ' Closing before rethrowing releases the file handle even when the design cannot be
        ' serialised; the exception still reaches the caller unchanged.
        Try
            SerializeReport(CustomDefinitionWriter, InsightReportDesign)
        Catch
            CustomDefinitionWriter.Close()
            Throw
        End Try
        ' Closes the root opened above; SerializeReport has already closed every element it
        ' opened, so this end tag matches the root.
        CustomDefinitionWriter.WriteEndElement()
        CustomDefinitionWriter.Flush()
        CustomDefinitionWriter.Close()
    End Sub

    ''' <summary>
    ''' Returns the definition as a string, with images included only when asked. The StringWriter
    ''' is UTF-16, which is why ReadFromUndoList turns such a string back into bytes with
    ''' Encoding.Unicode before reading it.
    ''' </summary>
    Friend Function SaveDesignAsString(InsightReportDesign As InsightReportBase, SerialiseImages As Boolean) As String
        ' The parameter has the same name as the field, so Me is needed to reach the field that
        ' SerializeReport reads.
        Me.SerialiseImages = SerialiseImages
        Dim XMLSettings As New Xml.XmlWriterSettings
        XMLSettings.Indent = True
        XMLSettings.IndentChars = "    "
        Dim CustomDefinitionWriterString As New System.IO.StringWriter
        Dim CustomDefinitionWriter As Xml.XmlWriter = Xml.XmlWriter.Create(CustomDefinitionWriterString, XMLSettings)

        If TypeOf (InsightReportDesign) Is InsightReportTemplate Then
            CustomDefinitionWriter.WriteStartElement("Template")
        Else
            CustomDefinitionWriter.WriteStartElement("Report")
        End If

        SerializeReport(CustomDefinitionWriter, InsightReportDesign)
        CustomDefinitionWriter.WriteEndElement()
        CustomDefinitionWriter.Flush()
        CustomDefinitionWriter.Close()

        Return CustomDefinitionWriterString.ToString

    End Function


    ''' <summary>
    ''' Writes one design onto the element the caller has just opened: attributes first, then child
    ''' elements. XmlWriter accepts attributes only before the element's first child, so every
    ''' attribute block must stay ahead of the Publish, Images and area elements. It is reused
    ''' recursively for sub-reports through SerialiseDisplayObjects, where the open element is
    ''' SubReport.
    ''' </summary>
    Private Sub SerializeReport(writer As Xml.XmlWriter, InsightReportDesign As InsightReportBase)

        ' Name and version are written only for reports and templates; a nested sub-report gets
        ' neither and takes its name from the DisplayObject element around it.
        If InsightReportDesign.isReportOrTemplate Then
            writer.WriteAttributeString("Name", InsightReportDesign.Name)
            writer.WriteAttributeString("DefinitionXMLVersion", CurDefinitionXMLVersion)
        End If

        writer.WriteAttributeString("TopMargin", InsightReportDesign.TopMargin)
        writer.WriteAttributeString("BottomMargin", InsightReportDesign.BottomMargin)
        writer.WriteAttributeString("LeftMargin", InsightReportDesign.LeftMargin)
        writer.WriteAttributeString("RightMargin", InsightReportDesign.RightMargin)
        writer.WriteAttributeString("Background", InsightReportDesign.Background.ToString)
        writer.WriteAttributeString("PageBorder", InsightReportDesign.PageBorder)
        ' Omitted when there is no stroke; the reader then leaves PageBorderStroke at whatever the
        ' design already holds.
        If InsightReportDesign.PageBorderStroke IsNot Nothing Then
            writer.WriteAttributeString("PageBorderStroke", InsightReportDesign.PageBorderStroke.ToString)
        End If

        If InsightReportDesign.isReportOrTemplate Then
            writer.WriteAttributeString("PageSizeName", InsightReportDesign.asReportShared.PageSizeName)

            ' Custom width and height are written only for the "PageSize_Custom" size name; for
            ' any other size they are absent and the reader does not set them.
            If InsightReportDesign.asReportShared.PageSizeName = "PageSize_Custom" Then
                writer.WriteAttributeString("CustomPageWidth", InsightReportDesign.asReportShared.CustomPageWidth)
                writer.WriteAttributeString("CustomPageHeight", InsightReportDesign.asReportShared.CustomPageHeight)
            End If
            ' Written by enum name; the reader maps exactly "Portrait" to portrait and every other
            ' value, including "portrait" in lower case, to landscape.
            writer.WriteAttributeString("PageOrientation", InsightReportDesign.asReportShared.PageOrientation.ToString)
            writer.WriteAttributeString("Watermark", InsightReportDesign.asReportShared.Watermark)
            writer.WriteAttributeString("ReportLayoutType", InsightReportDesign.asReportShared.ReportLayoutType)

            writer.WriteAttributeString("VersionMajor", InsightReportDesign.asReportShared.VersionMajor)
            writer.WriteAttributeString("VersionMinor", InsightReportDesign.asReportShared.VersionMinor)

        End If

        writer.WriteAttributeString("DataMember", InsightReportDesign.DataMember)



        ' Full-report attributes. Template names the template file that ReadReportAttributes later
        ' passes to OpenTemplateDesign when the report is read back.
        If InsightReportDesign.isReport Then
            writer.WriteAttributeString("Template", InsightReportDesign.asReport.Template)

            writer.WriteAttributeString("SectionPerRecord", InsightReportDesign.asReport.SectionPerRecord.ToString)
            writer.WriteAttributeString("SectionBandColumn", InsightReportDesign.asReport.SectionBandColumn)
            writer.WriteAttributeString("SectionBandDescriptionColumn", InsightReportDesign.asReport.SectionBandDescriptionColumn)
            writer.WriteAttributeString("IncludeReportName", InsightReportDesign.asReport.IncludeReportName)

            ' Publish is the first child element of a report root, so all report attributes must
            ' already be written at this point. ReadPublishAttributes reads it back.
            writer.WriteStartElement("Publish")
            writer.WriteAttributeString("PublishContactIDColumn", InsightReportDesign.asReport.PublishContactIDColumn)
            writer.WriteAttributeString("PublishEmailColumn", InsightReportDesign.asReport.PublishEmailColumn)
            writer.WriteAttributeString("PublishSMSColumn", InsightReportDesign.asReport.PublishSMSColumn)
            writer.WriteAttributeString("PublishDocumentContactType", InsightReportDesign.asReport.PublishDocumentContactType)
            writer.WriteAttributeString("PublishDocumentKey", InsightReportDesign.asReport.PublishDocumentKey)
            writer.WriteEndElement()
        End If


        'Do not serialise the images for the kill, save or OpenAsString of the report
        If SerialiseImages AndAlso InsightReportDesign.isReportOrTemplate Then

            ' Count is used as a Boolean, so any non-zero count opens the block. The Images
            ' element can still end up empty when every image came from the template.
            If InsightReportDesign.asReportShared.AvailableImages.Count Then
                writer.WriteStartElement("Images")
                For Each ImageKey In InsightReportDesign.asReportShared.AvailableImages.Keys
                    ' Images flagged as coming from the template are skipped. ReadImages sets that
                    ' flag when a template with a Parent is read, as OpenTemplateDesign does, so
                    ' those images are loaded from the template file rather than stored in the
                    ' report.
                    If Not InsightReportDesign.asReportShared.AvailableImages.Item(ImageKey).ImageFromTemplate Then
                        writer.WriteStartElement("Image")
                        writer.WriteAttributeString("Key", ImageKey)
                        writer.WriteAttributeString("ImageName", InsightReportDesign.asReportShared.AvailableImages.Item(ImageKey).ImageName)
                        writer.WriteAttributeString("Imagetype", InsightReportDesign.asReportShared.AvailableImages.Item(ImageKey).ImageType.ToString)
                        ' Image bytes are stored as a comma-separated list of decimal values in
                        ' one attribute; for example bytes 12, 0 and 255 become "12,0,255".
                        ' ReadImages splits on commas to rebuild the array. Images with no byte
                        ' array get no ImageBinary attribute.
                        If InsightReportDesign.asReportShared.AvailableImages.Item(ImageKey).ImageArray IsNot Nothing Then
                            Dim ImageString As New System.Text.StringBuilder

                            ' Every byte except the last is followed by a comma; the last is
                            ' appended separately so the list has no trailing comma. For a
                            ' three-byte array the loop runs for indexes 0 and 1 and index 2 is
                            ' added after it.
                            For ArrayIndex = 0 To InsightReportDesign.asReportShared.AvailableImages.Item(ImageKey).ImageArray.Length - 2
                                ImageString.Append(InsightReportDesign.asReportShared.AvailableImages.Item(ImageKey).ImageArray(ArrayIndex))
                                ImageString.Append(",")
                            Next
                            ImageString.Append(InsightReportDesign.asReportShared.AvailableImages.Item(ImageKey).ImageArray(InsightReportDesign.asReportShared.AvailableImages.Item(ImageKey).ImageArray.Length - 1))
                            writer.WriteAttributeString("ImageBinary", ImageString.ToString)
                        End If

                        writer.WriteEndElement()
                    End If
                Next
                writer.WriteEndElement()
            End If
        End If

        ' Sub-reports carry their link filter as an attribute of the SubReport element;
        ' ReadSubReportAttributes reads it back.
        If InsightReportDesign.isSubReport Then
            writer.WriteAttributeString("LinkFilter", InsightReportDesign.asSubReport.LinkFilter)
        End If

        ' Local field definitions exist only on full reports. Each entry stores its name, type
        ' name and current value via ToString; ReadLocalFieldDefinition rebuilds them and must run
        ' before any display object that refers to them, which this order gives.
        If InsightReportDesign.isReport AndAlso InsightReportDesign.asReport.LocalFieldDefinitions.Count Then
            writer.WriteStartElement("LocalFieldDefinitions")
            For Each LocalFieldKey In InsightReportDesign.asReport.LocalFieldDefinitions.Keys
                writer.WriteStartElement("LocalFieldDefinition")
                writer.WriteAttributeString("Name", LocalFieldKey)
                writer.WriteAttributeString("DataType", InsightReportDesign.asReport.LocalFieldDefinitions.Item(LocalFieldKey).DataType.ToString)
                writer.WriteAttributeString("DataValue", InsightReportDesign.asReport.LocalFieldDefinitions.Item(LocalFieldKey).DataValue.ToString)
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()
        End If

        ' Only name and data type are stored here. The formula text goes into the Formulas block
        ' written by SerializeReportFormula, and ReadFormula attaches it to the definition of the
        ' same name once that definition exists.
        If InsightReportDesign.FormulaFieldDefinitions.Count Then
            writer.WriteStartElement("FormulaFieldDefinitions")
            For Each FormulaFieldKey In InsightReportDesign.FormulaFieldDefinitions.Keys
                writer.WriteStartElement("FormulaFieldDefinition")
                writer.WriteAttributeString("Name", FormulaFieldKey)
                writer.WriteAttributeString("DataType", InsightReportDesign.FormulaFieldDefinitions.Item(FormulaFieldKey).DataType.ToString)
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()
        End If


        ' Areas are written in page-header, header, detail, band, footer, page-footer order. Page
        ' header and page footer exist only on reports and templates.
        If InsightReportDesign.isReportOrTemplate Then
            SerializeAreaBase(writer, "PageHeader", InsightReportDesign.asReportShared.PageHeader)
        End If

        SerializeAreaBase(writer, "Header", InsightReportDesign.Header)

        ' Only the first detail is written, and only when there is one.
        If InsightReportDesign.Details.Count Then
            SerializeAreaBase(writer, "Detail", InsightReportDesign.Details(0))
        End If

        ' Only the first child band is written; SerializeBand follows that band's own first child,
        ' so nested bands come out as a single chain.
        If InsightReportDesign.ChildBands.Count Then
            SerializeBand(writer, "Band", InsightReportDesign.ChildBands(0))
        End If

        SerializeAreaBase(writer, "Footer", InsightReportDesign.Footer)

        If InsightReportDesign.isReportOrTemplate Then
            SerializeAreaBase(writer, "PageFooter", InsightReportDesign.asReportShared.PageFooter)
        End If

        ' Formulas come after every area because ReadFormula looks up areas, sub-areas and display
        ' objects by name; reading the file in order means those elements already exist when their
        ' formulas arrive.
        SerializeReportFormula(writer, InsightReportDesign)

        ' Each sort column is stored as "Table.Column", or as the bare column when there is no
        ' table name. For example table "Orders" and column "Total" give "Orders.Total", which
        ' ReadOrderByAttributes splits back at the first dot.
        If InsightReportDesign.OrderBy.Count Then
            writer.WriteStartElement("OrderBy")
            For Each OrderByColumnName In InsightReportDesign.OrderBy
                writer.WriteStartElement("OrderByColumn")
                If OrderByColumnName.TableName = "" Then
                    writer.WriteAttributeString("DataColumn", OrderByColumnName.ColumnName)
                Else
                    writer.WriteAttributeString("DataColumn", OrderByColumnName.TableName & "." & OrderByColumnName.ColumnName)
                End If

                writer.WriteEndElement()
            Next
            writer.WriteEndElement()
        End If


    End Sub

    ''' <summary>
    ''' Writes one band element and its areas, recursing into the first child band. The element
    ''' order inside a band (header, detail, band, footer) matches the top level so ReadXMLLevel can
    ''' treat both alike.
    ''' </summary>
    Private Sub SerializeBand(writer As Xml.XmlWriter, PropertyName As String, Band As Band)
        writer.WriteStartElement(PropertyName)
        writer.WriteAttributeString("Name", Band.Name)
        writer.WriteAttributeString("BandDataColumn", Band.BandDataColumn)
        writer.WriteAttributeString("NewPage", Band.NewPage)
        writer.WriteAttributeString("KeepTogether", Band.KeepTogether)
        writer.WriteAttributeString("GroupBy", Band.GroupBy.ToString)
        writer.WriteAttributeString("OrderBy", Band.OrderBy.ToString)
        ' Child elements start here, so all band attributes must be written above.
        SerializeAreaBase(writer, "Header", Band.Header)

        If Band.Details.Count Then
            SerializeAreaBase(writer, "Detail", Band.Details(0))
        End If

        If Band.ChildBands.Count Then
            SerializeBand(writer, "Band", Band.ChildBands(0))
        End If


        SerializeAreaBase(writer, "Footer", Band.Footer)


        writer.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Writes one area element with its sub-areas. Attribute names here are lower case while other
    ''' elements use mixed case; the reader lower-cases every name, so both forms read back.
    ''' </summary>
    Private Sub SerializeAreaBase(writer As Xml.XmlWriter, PropertyName As String, AreaBase As AreaBase)
        writer.WriteStartElement(PropertyName)
        writer.WriteAttributeString("Visible", AreaBase.Visible.ToString)
        writer.WriteAttributeString("HeightCanGrow", AreaBase.HeightCanGrow)
        writer.WriteAttributeString("keeptogether", AreaBase.KeepTogether)
        ' The three type checks are independent, so an area gets the attribute for each type it
        ' matches; ReaderAreaBaseAttributes casts to the same types when it sees these names.
        If TypeOf (AreaBase) Is Detail Then
            writer.WriteAttributeString("detailwidth", CType(AreaBase, Detail).DetailWidth)
        End If
        If TypeOf (AreaBase) Is Footer Then
            writer.WriteAttributeString("bottomofpage", CType(AreaBase, Footer).BottomOfPage)
        End If
        If TypeOf (AreaBase) Is Header Then
            writer.WriteAttributeString("repeatonpagebreak", CType(AreaBase, Header).RepeatOnPageBreak)
        End If

        ' Sub-areas are written in collection order, which the reader preserves by appending each
        ' one as it is read.
        For Each SubArea In AreaBase.SubAreas
            SerializeSubArea(writer, SubArea)
        Next
        writer.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Writes one sub-area and nests its display objects inside it.
    ''' </summary>
    Private Sub SerializeSubArea(writer As Xml.XmlWriter, SubArea As SubArea)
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
    ''' Writes each display object as a DisplayObject element with shared geometry attributes, then
    ''' branches on type. A sub-report carries Visible and a nested SubReport element holding a full
    ''' recursive report; every other type carries colours, opacity, a type name and one typed child
    ''' element.
    ''' </summary>
    Private Sub SerialiseDisplayObjects(writer As Xml.XmlWriter, DisplayObjects As ObjectModel.ObservableCollection(Of DisplayObject))
        'Serialise the child display objects
        For Each DisplayObject In DisplayObjects
            writer.WriteStartElement("DisplayObject")
            writer.WriteAttributeString("Name", DisplayObject.Name)
            writer.WriteAttributeString("Width", DisplayObject.Width)
            writer.WriteAttributeString("Height", DisplayObject.Height)
            writer.WriteAttributeString("HorizontalAlignment", DisplayObject.HorizontalAlignment)
            writer.WriteAttributeString("HorizOffset", DisplayObject.HorizOffset)
            writer.WriteAttributeString("VertOffset", DisplayObject.VertOffset)
            ' DisplayObjectType values written below match the lower-cased names
            ' ReadDisplayObjectAttributes dispatches on. A type not listed here gets no
            ' DisplayObjectType attribute and no child element, and the reader then treats it as a
            ' data field.
            Select Case DisplayObject.DisplayObjectType
                Case DisplayObjectTypeEnum.SubReport
                    ' Sub-reports have no BaseField child, so their Visible is written on the
                    ' DisplayObject element itself; ReadDisplayObjectAttributes keeps it as
                    ' VisibleValue and applies it only to sub-reports.
                    writer.WriteAttributeString("Visible", DisplayObject.Visible.ToString)
                    writer.WriteAttributeString("DisplayObjectType", "SubReport")
                    writer.WriteStartElement("SubReport")
                    ' The nested report writes its own areas and its own Formulas block inside
                    ' SubReport, so sub-report formulas are read back against the sub-report
                    ' design rather than the outer report.
                    SerializeReport(writer, CType(DisplayObject, SubReport).InsightSubReport)
                    writer.WriteEndElement()

                Case Else
                    ' Colours are omitted when unset; the reader then falls back to "Transparent"
                    ' background and "Black" foreground.
                    If DisplayObject.Background IsNot Nothing Then
                        writer.WriteAttributeString("Background", DisplayObject.Background.ToString)
                    End If
                    If DisplayObject.Foreground IsNot Nothing Then
                        writer.WriteAttributeString("Foreground", DisplayObject.Foreground.ToString)
                    End If

                    writer.WriteAttributeString("Opacity", DisplayObject.Opacity)
                    ' Each typed writer opens its own child element as the first child of
                    ' DisplayObject; the matching Read...Attributes method relies on that by
                    ' calling Reader.Read once to step onto it.
                    Select Case DisplayObject.DisplayObjectType
                        Case DisplayObjectTypeEnum.DataField
                            writer.WriteAttributeString("DisplayObjectType", "DataField")
                            SerializeDataField(writer, CType(DisplayObject, DataField))
                        Case DisplayObjectTypeEnum.LocalField
                            writer.WriteAttributeString("DisplayObjectType", "LocalField")
                            SerializeLocalField(writer, CType(DisplayObject, LocalField))
                        Case DisplayObjectTypeEnum.FormulaField
                            writer.WriteAttributeString("DisplayObjectType", "FormulaField")
                            SerializeFormulaField(writer, CType(DisplayObject, FormulaField))
                        Case DisplayObjectTypeEnum.TextField
                            writer.WriteAttributeString("DisplayObjectType", "TextField")
                            SerializeTextField(writer, CType(DisplayObject, TextField))
                        Case DisplayObjectTypeEnum.SpecialField
                            writer.WriteAttributeString("DisplayObjectType", "SpecialField")
                            SerializeSpecialField(writer, CType(DisplayObject, SpecialField))
                        Case DisplayObjectTypeEnum.SummaryField
                            writer.WriteAttributeString("DisplayObjectType", "SummaryField")
                            SerializeSummaryField(writer, CType(DisplayObject, SummaryField))
                        Case DisplayObjectTypeEnum.Shape
                            writer.WriteAttributeString("DisplayObjectType", "Shape")
                            SerializeShape(writer, CType(DisplayObject, BasicShape))
                        Case DisplayObjectTypeEnum.Image
                            writer.WriteAttributeString("DisplayObjectType", "Image")
                            SerializeImage(writer, CType(DisplayObject, ImageDisplay))

                    End Select
            End Select

            ' Closes the DisplayObject element for every branch, including a type that wrote no
            ' child.
            writer.WriteEndElement()
        Next
    End Sub
    ''' <summary>
    ''' Writes the DataField child with shared field attributes plus the bound column;
    ''' ReadDataFieldAttributes also accepts the older attribute name "data".
    ''' </summary>
    Private Sub SerializeDataField(writer As Xml.XmlWriter, FieldData As DataField)

        writer.WriteStartElement("DataField")

        ' Shared field attributes go on the child element, not on DisplayObject, because the
        ' reader takes them from the child.
        SerializeBaseField(writer, FieldData)

        writer.WriteAttributeString("DataColumn", FieldData.DataColumn)



        writer.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Writes the LocalField child; LocalFieldName is the key into the report's local field
    ''' definitions.
    ''' </summary>
    Private Sub SerializeLocalField(writer As Xml.XmlWriter, LocalField As LocalField)

        writer.WriteStartElement("LocalField")

        SerializeBaseField(writer, LocalField)

        writer.WriteAttributeString("LocalFieldName", LocalField.LocalFieldName)

        writer.WriteEndElement()
    End Sub
    ''' <summary>
    ''' Writes the FormulaField child; FormulaName links to a formula field definition of the same
    ''' name.
    ''' </summary>
    Private Sub SerializeFormulaField(writer As Xml.XmlWriter, FormulaField As FormulaField)

        writer.WriteStartElement("FormulaField")

        SerializeBaseField(writer, FormulaField)

        writer.WriteAttributeString("FormulaName", FormulaField.FormulaName)

        writer.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Writes the TextField child with its text, linked detail field and the embedded-fields flag.
    ''' </summary>
    Private Sub SerializeTextField(writer As Xml.XmlWriter, TextField As TextField)

        writer.WriteStartElement("TextField")

        SerializeBaseField(writer, TextField)

        writer.WriteAttributeString("LinkedDetailField", TextField.LinkedDetailField)

        ' Read back from either "datavalue" or the older "data".
        writer.WriteAttributeString("DataValue", TextField.DataValue)

        writer.WriteAttributeString("EmbeddedDataFields", TextField.EmbeddedDataFields)


        writer.WriteEndElement()
    End Sub

    ''' <summary>
    ''' The type is written before the shared attributes; order does not matter to the reader, which
    ''' loops over every attribute by name.
    ''' </summary>
    Private Sub SerializeSpecialField(writer As Xml.XmlWriter, SpecialField As SpecialField)
        writer.WriteStartElement("SpecialField")

        writer.WriteAttributeString("SpecialFieldType", SpecialField.SpecialFieldType.ToString)

        SerializeBaseField(writer, SpecialField)

        writer.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Writes the SummaryField child. BandName is stored explicitly, and when present it replaces
    ''' the band name the reader derives from the field's position.
    ''' </summary>
    Private Sub SerializeSummaryField(writer As Xml.XmlWriter, SummaryField As SummaryField)
        writer.WriteStartElement("SummaryField")

        SerializeBaseField(writer, SummaryField)

        writer.WriteAttributeString("FieldSummaryType", SummaryField.FieldSummaryType.ToString)

        writer.WriteAttributeString("DetailFieldName", SummaryField.DetailFieldName)
        writer.WriteAttributeString("BandName", SummaryField.BandName)
        writer.WriteEndElement()
    End Sub


    ''' <summary>
    ''' Writes the Shape child. Only lines and rectangles get type-specific attributes;
    ''' ReadShapeAttributes builds an object only for those two shape types.
    ''' </summary>
    Private Sub SerializeShape(writer As Xml.XmlWriter, Shape As BasicShape)
        writer.WriteStartElement("Shape")
        writer.WriteAttributeString("ShapeType", Shape.ShapeType.ToString)

        ' A line stores its line orientation and a rectangle its corner radii; other shape types
        ' add nothing here.
        Select Case Shape.ShapeType
            Case ShapeTypeEnum.Line
                writer.WriteAttributeString("LineShapeType", CType(Shape, LineShape).LineShapeType.ToString)
            Case ShapeTypeEnum.Rectangle
                writer.WriteAttributeString("RadiusX", CType(Shape, RectangleShape).RadiusX.ToString)
                writer.WriteAttributeString("RadiusY", CType(Shape, RectangleShape).RadiusY.ToString)

        End Select

        ' BottomSubArea names the area or sub-area where the shape ends; ReadShapeAttributes
        ' renames some of these names for definitions older than version 7.
        writer.WriteAttributeString("BottomSubArea", Shape.BottomSubArea)
        writer.WriteAttributeString("BottomVertOffset", Shape.BottomVertOffset)

        writer.WriteEndElement()

    End Sub


    ''' <summary>
    ''' Writes only the image key; the bytes live in the report's Images block keyed by the same
    ''' value.
    ''' </summary>
    Private Sub SerializeImage(writer As Xml.XmlWriter, Image As ImageDisplay)
        writer.WriteStartElement("Image")
        writer.WriteAttributeString("ImageKey", Image.ImageKey)
        writer.WriteEndElement()
    End Sub
    ''' <summary>
    ''' Adds the shared field attributes to the currently open typed child element. Enums are
    ''' written either by name (FontStyle, FontWeight, DataType's full type name) or as numbers
    ''' (TextDecoration, EvaluateDuring, Angle), and ReadBaseFieldAttributes expects each attribute
    ''' in the same form.
    ''' </summary>
    Private Sub SerializeBaseField(writer As Xml.XmlWriter, BaseField As BaseField)
        writer.WriteAttributeString("FontFamilyName", BaseField.FontFamilyName)
        writer.WriteAttributeString("FontSize", BaseField.FontSize)
        ' FontStyle and FontWeight are written by name; the reader recognises "normal", "italic",
        ' "oblique" and "bold" and treats any other weight as normal.
        writer.WriteAttributeString("FontStyle", BaseField.FontStyle.ToString)
        writer.WriteAttributeString("FontWeight", BaseField.FontWeight.ToString)
        writer.WriteAttributeString("TopBorder", BaseField.TopBorder)
        writer.WriteAttributeString("BottomBorder", BaseField.BottomBorder)
        writer.WriteAttributeString("LeftBorder", BaseField.LeftBorder)
        writer.WriteAttributeString("RightBorder", BaseField.RightBorder)
        writer.WriteAttributeString("TextAlignment", BaseField.TextAlignment)
        writer.WriteAttributeString("Format", BaseField.Format)
        writer.WriteAttributeString("BorderStrokeThickness", BaseField.BorderStrokeThickness)
        If BaseField.BorderStroke IsNot Nothing Then
            writer.WriteAttributeString("BorderStroke", BaseField.BorderStroke.ToString)
        End If
        writer.WriteAttributeString("WidthCanGrow", BaseField.WidthCanGrow)
        writer.WriteAttributeString("HeightCanGrow", BaseField.HeightCanGrow)
        ' Type.ToString gives the full type name such as "System.Int32", which the reader resolves
        ' again with Type.GetType.
        writer.WriteAttributeString("DataType", BaseField.DataType.ToString)
        writer.WriteAttributeString("MultiLine", BaseField.MultiLine)
        ' TextDecoration, EvaluateDuring and Angle are stored as numbers so the reader can assign
        ' the attribute text straight back to each property.
        writer.WriteAttributeString("TextDecoration", CType(BaseField.TextDecoration, Byte))
        writer.WriteAttributeString("IsRTF", BaseField.isRTF)
        writer.WriteAttributeString("IsXML", BaseField.isXML)
        writer.WriteAttributeString("EvaluateDuring", CType(BaseField.EvaluateDuring, Integer))
        writer.WriteAttributeString("Angle", CType(BaseField.Angle, Integer))
        writer.WriteAttributeString("Visible", BaseField.Visible.ToString)
        writer.WriteAttributeString("HideIfDuplicated", BaseField.HideIfDuplicated.ToString)



    End Sub

    ''' <summary>
    ''' Writes the Formulas block, which is always present even when empty. Report-level formula
    ''' fields come first, then area, sub-area and display-object formulas in the same traversal
    ''' order as SerializeReport.
    ''' </summary>
    Private Sub SerializeReportFormula(writer As Xml.XmlWriter, InsightReportDesign As InsightReportBase)
        ' The block is a child of the report or sub-report element, so it must follow every
        ' attribute written for it.
        writer.WriteStartElement("Formulas")
        If InsightReportDesign.FormulaFieldDefinitions.Count Then
            For Each FormulaFieldName In InsightReportDesign.FormulaFieldDefinitions.Keys
                writer.WriteStartElement("Formula")
                writer.WriteAttributeString("ReportElementName", FormulaFieldName)
                ' Formula text goes into a CDATA section so its characters are kept as written
                ' without XML escaping; ReadFormula reads the section's value back as the formula.
                writer.WriteCData(InsightReportDesign.FormulaFieldDefinitions(FormulaFieldName).Formula)
                writer.WriteEndElement()
            Next
        End If

        ' The area walk matches SerializeReport: page header and page footer only for reports and
        ' templates, only the first detail, and the first child band chain.
        If InsightReportDesign.isReportOrTemplate Then
            SerializeAreaBaseFormula(writer, InsightReportDesign.asReportShared.PageHeader)
        End If

        SerializeAreaBaseFormula(writer, InsightReportDesign.Header)

        If InsightReportDesign.Details.Count Then
            SerializeAreaBaseFormula(writer, InsightReportDesign.Details(0))
        End If

        If InsightReportDesign.ChildBands.Count Then
            SerializeBandFormula(writer, InsightReportDesign.ChildBands(0))
        End If


        SerializeAreaBaseFormula(writer, InsightReportDesign.Footer)

        If InsightReportDesign.isReportOrTemplate Then
            SerializeAreaBaseFormula(writer, InsightReportDesign.asReportShared.PageFooter)
        End If

        writer.WriteEndElement()
    End Sub
    ''' <summary>
    ''' Mirrors SerializeBand for formulas: header, first detail, first child band recursively, then
    ''' footer.
    ''' </summary>
    Private Sub SerializeBandFormula(writer As Xml.XmlWriter, Band As Band)
        SerializeAreaBaseFormula(writer, Band.Header)

        If Band.Details.Count Then
            SerializeAreaBaseFormula(writer, Band.Details(0))
        End If

        If Band.ChildBands.Count Then
            SerializeBandFormula(writer, Band.ChildBands(0))
        End If


        SerializeAreaBaseFormula(writer, Band.Footer)
    End Sub
    ''' <summary>
    ''' Finds formula-valued properties by reflection over the AreaBase class itself, so properties
    ''' declared only on Header, Footer or Detail are not visited. A property qualifies when its
    ''' type's direct base type is BaseFormula; only formulas with non-empty text are written, then
    ''' each sub-area is processed.
    ''' </summary>
    Private Sub SerializeAreaBaseFormula(writer As Xml.XmlWriter, AreaBase As AreaBase)

        'Get all of properties of the reportelement of type BaseFormula
        Dim AreaBaseProperties As System.Reflection.PropertyInfo() = GetType(AreaBase).GetProperties
        For PropertyCount = 0 To AreaBaseProperties.Length - 1
            Dim Prop = AreaBaseProperties(PropertyCount)
            Dim type = Prop.PropertyType
            ' This test matches types derived directly from BaseFormula, such as BooleanFormula; a
            ' property typed as BaseFormula itself has a different base type and is not matched.
            If Prop.PropertyType.BaseType Is GetType(BaseFormula) Then
                Dim PropertyInfo As BaseFormula = CType(GetType(AreaBase).GetProperty(Prop.Name).GetValue(AreaBase, Nothing), BaseFormula)
                ' Properties whose formula text is empty are skipped, so plain values never
                ' produce Formula entries.
                If PropertyInfo.FormulaText <> "" Then
                    SerializeFormula(writer, PropertyInfo)
                End If
            End If
        Next

        ' Sub-area formulas, and through them display-object formulas, follow the area's own
        ' formulas.
        For Each SubArea In AreaBase.SubAreas
            SerializeSubFormula(writer, SubArea)
        Next
    End Sub

    ''' <summary>
    ''' Same reflection scan as SerializeAreaBaseFormula, over the SubArea class, followed by the
    ''' sub-area's display objects.
    ''' </summary>
    Private Sub SerializeSubFormula(writer As Xml.XmlWriter, SubArea As SubArea)

        'Get all of properties of the reportelement of type BaseFormula
        Dim SubAreaProperties As System.Reflection.PropertyInfo() = GetType(SubArea).GetProperties
        For PropertyCount = 0 To SubAreaProperties.Length - 1
            Dim Prop = SubAreaProperties(PropertyCount)
            Dim type = Prop.PropertyType
            ' Same direct-base-type test as for areas.
            If Prop.PropertyType.BaseType Is GetType(BaseFormula) Then
                Dim PropertyInfo As BaseFormula = CType(GetType(SubArea).GetProperty(Prop.Name).GetValue(SubArea, Nothing), BaseFormula)
                If PropertyInfo.FormulaText <> "" Then
                    SerializeFormula(writer, PropertyInfo)
                End If
            End If
        Next

        'Serialise all the formulas on the display objects
        SerialiseDisplayObjectsFormula(writer, SubArea.DisplayObjects)

    End Sub
    ''' <summary>
    ''' Scans each display object using the properties of the DisplayObject class, so only formula
    ''' properties visible on that class are written. A sub-report's inner formulas are not
    ''' collected here; they are written in the nested report's own Formulas block.
    ''' </summary>
    Private Sub SerialiseDisplayObjectsFormula(writer As Xml.XmlWriter, DisplayObjects As ObjectModel.ObservableCollection(Of DisplayObject))

        For Each DisplayObject In DisplayObjects
            'Get all of properties of the reportelement of type BaseFormula
            Dim DisplayObjectProperties As System.Reflection.PropertyInfo() = GetType(DisplayObject).GetProperties
            For PropertyCount = 0 To DisplayObjectProperties.Length - 1
                Dim Prop = DisplayObjectProperties(PropertyCount)
                Dim type = Prop.PropertyType
                ' Same direct-base-type test as for areas and sub-areas.
                If Prop.PropertyType.BaseType Is GetType(BaseFormula) Then
                    Dim PropertyInfo As BaseFormula = CType(GetType(DisplayObject).GetProperty(Prop.Name).GetValue(DisplayObject, Nothing), BaseFormula)
                    If PropertyInfo.FormulaText <> "" Then
                        SerializeFormula(writer, PropertyInfo)
                    End If
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Writes one Formula element. ReportElementName and PropertyName together let ReadFormula find
    ''' the owning element by name and set the property of that name.
    ''' </summary>
    Private Sub SerializeFormula(writer As Xml.XmlWriter, Formula As BaseFormula)
        writer.WriteStartElement("Formula")
        ' The owner is located by name alone, so element names must be unique within a design for
        ' the formula to land on the right element.
        writer.WriteAttributeString("ReportElementName", Formula.ReportElement.Name)
        writer.WriteAttributeString("PropertyName", Formula.PropertyName)
        ' This writes the runtime type's full name. ReadFormula routes on it, and on the older
        ' Tortenix.Insight names, to find the area or sub-area the formula belongs to.
        writer.WriteAttributeString("ReportElementType", Formula.ReportElement.GetType.ToString)

        ' Only Boolean-typed formulas carry a Default; every formula carries its formula text.
        If Formula.DataType Is GetType(Boolean) Then
            writer.WriteAttributeString("Default", Formula.DefaultValue.ToString)
            writer.WriteCData(Formula.FormulaText)
        Else
            writer.WriteCData(Formula.FormulaText)
        End If

        writer.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Rebuilds a design from a string produced by SaveDesignAsString. The design object must be an
    ''' InsightReportShared at run time, since it is handed to ReadReportAttributes. Any root other
    ''' than report or template raises an exception.
    ''' </summary>
    Friend Sub ReadFromUndoList(InsightReportDesign As InsightReportBase, ReportDefinition As String)
        ' The string is re-encoded as UTF-16 bytes, matching the encoding named in the declaration
        ' that a StringWriter-based XmlWriter writes.
        Dim Stream As New System.IO.MemoryStream(Text.Encoding.Unicode.GetBytes(ReportDefinition))
        Dim customizationsettings As New Xml.XmlReaderSettings()
        ' Fragment conformance, skipped whitespace and skipped comments mean only element,
        ' attribute and text nodes reach the dispatch code, so depth checks are not upset by
        ' indentation.
        customizationsettings.ConformanceLevel = Xml.ConformanceLevel.Fragment
        customizationsettings.IgnoreWhitespace = True
        customizationsettings.IgnoreComments = True
        Dim CustomizationReader As Xml.XmlReader = Xml.XmlReader.Create(Stream, customizationsettings)
        ' MoveToContent steps past the XML declaration onto the root element so its name can be
        ' checked.
        CustomizationReader.MoveToContent()
        If CustomizationReader.Name.ToLower = "report" Or CustomizationReader.Name.ToLower = "template" Then

            ' ReadReportAttributes reads the root and its whole subtree, then fills empty areas;
            ' the following ReadXMLLevel call resumes from wherever that reading stopped.
            ReadReportAttributes(CustomizationReader, InsightReportDesign)
            ReadXMLLevel(CustomizationReader.Depth, CustomizationReader, Nothing, InsightReportDesign)
        Else
            Throw New Exception("The Stream does not contain a report definition")
        End If

    End Sub

    ''' <summary>
    ''' Reads the root's attributes into the design, then all child elements via ReadXMLLevel, then
    ''' gives each empty header, footer, page header and page footer a hidden placeholder sub-area.
    ''' Reports that name a template finish by loading it.
    ''' </summary>
    Friend Sub ReadReportAttributes(Reader As Xml.XmlReader, InsightReportDesign As InsightReportShared)

        'read the attributes
        Do While Reader.MoveToNextAttribute
            Select Case Reader.Name.ToLower
                Case "name"
                    InsightReportDesign.Name = Reader.Value
                ' Stored both on the design and on this serialiser. All root attributes are read
                ' before any child element, so every upgrade check during the rest of the read
                ' sees the file's version.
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
                    InsightReportDesign.Background = Reader.Value
                ' Accepted on read although the writer never produces it.
                Case "sql"
                    InsightReportDesign.asReport.SQL = Reader.Value
                Case "datamember"
                    InsightReportDesign.DataMember = Reader.Value
                ' Any value other than exactly "Portrait" gives landscape.
                Case "pageorientation"
                    If Reader.Value = "Portrait" Then
                        InsightReportDesign.PageOrientation = TortenixCoreEnums.PageOrientationEnum.Portrait
                    Else
                        InsightReportDesign.PageOrientation = TortenixCoreEnums.PageOrientationEnum.Landscape
                    End If
                Case "watermark"
                    InsightReportDesign.Watermark = Reader.Value
                Case "pageborder"
                    InsightReportDesign.PageBorder = Reader.Value
                Case "pageborderstroke"
                    InsightReportDesign.PageBorderStroke = Reader.Value
                Case "sectionbandcolumn"
                    InsightReportDesign.asReport.SectionBandColumn = Reader.Value
                Case "sectionperrecord"
                    InsightReportDesign.asReport.SectionPerRecord = Reader.Value
                Case "sectionbanddescriptioncolumn"
                    InsightReportDesign.asReport.SectionBandDescriptionColumn = Reader.Value
                Case "includereportname"
                    InsightReportDesign.asReport.IncludeReportName = Reader.Value
                Case "reportlayouttype"
                    InsightReportDesign.ReportLayoutType = Reader.Value
                Case "versionmajor"
                    InsightReportDesign.VersionMajor = Reader.Value
                Case "versionminor"
                    InsightReportDesign.VersionMinor = Reader.Value
                Case "template"
                    InsightReportDesign.asReport.Template = Reader.Value
            End Select
        Loop

        ' Returns from the last attribute to the element node so Reader.Depth below is the root's
        ' depth and ReadXMLLevel stops when the root's subtree ends.
        Reader.MoveToElement()

        ' A failure while reading children is shown to the user and reading continues, so the
        ' placeholder areas below are still added to a partly filled design.
        Try
            ReadXMLLevel(Reader.Depth, Reader, InsightReportDesign, InsightReportDesign)
        Catch ex As Exception
            Bootstrapper.PlatformHelper.DisplayErrorMessage("Read Report Attribute", ex.Message, True)
        End Try


        ' An empty header gets one sub-area that is hidden, 10 high and named from the counter,
        ' and the header itself is hidden. On a fresh serialiser an empty header becomes
        ' "SubArea_1001", and an empty footer after it "SubArea_1002".
        If InsightReportDesign.Header.SubAreas.Count = 0 Then
            Dim NewSubArea As New SubArea(InsightReportDesign.Header)
            NewSubArea.Visible = New BooleanFormula(NewSubArea, "Visible", False)
            NewSubArea.Name = "SubArea_" & NextSubAreaID
            NewSubArea.Height = 10

            NextSubAreaID += 1
            InsightReportDesign.Header.SubAreas.Add(NewSubArea)
            InsightReportDesign.Header.Visible = New BooleanFormula(InsightReportDesign.Header, "Visible", False)

        End If

        ' Same placeholder for an empty footer, taking the next counter value.
        If InsightReportDesign.Footer.SubAreas.Count = 0 Then
            Dim NewSubArea As New SubArea(InsightReportDesign.Footer)
            NewSubArea.Visible = New BooleanFormula(NewSubArea, "Visible", False)
            NewSubArea.Name = "SubArea_" & NextSubAreaID
            NewSubArea.Height = 10

            NextSubAreaID += 1
            InsightReportDesign.Footer.SubAreas.Add(NewSubArea)

            InsightReportDesign.Footer.Visible = New BooleanFormula(InsightReportDesign.Footer, "Visible", False)
        End If

        ' Same placeholder for an empty page header.
        If InsightReportDesign.PageHeader.SubAreas.Count = 0 Then
            Dim NewSubArea As New SubArea(InsightReportDesign.PageHeader)
            NewSubArea.Visible = New BooleanFormula(NewSubArea, "Visible", False)
            NewSubArea.Name = "SubArea_" & NextSubAreaID
            NewSubArea.Height = 10

            NextSubAreaID += 1
            InsightReportDesign.PageHeader.SubAreas.Add(NewSubArea)

            InsightReportDesign.PageHeader.Visible = New BooleanFormula(InsightReportDesign.PageHeader, "Visible", False)

        End If

        ' Same placeholder for an empty page footer.
        If InsightReportDesign.PageFooter.SubAreas.Count = 0 Then
            Dim NewSubArea As New SubArea(InsightReportDesign.PageFooter)
            NewSubArea.Visible = New BooleanFormula(NewSubArea, "Visible", False)
            NewSubArea.Name = "SubArea_" & NextSubAreaID
            NewSubArea.Height = 10

            NextSubAreaID += 1
            InsightReportDesign.PageFooter.SubAreas.Add(NewSubArea)
            InsightReportDesign.PageFooter.Visible = New BooleanFormula(InsightReportDesign.PageFooter, "Visible", False)
        End If

        ' Only full reports that name a template load it; TemplateDesign becomes Nothing when the
        ' file is missing or unreadable, after the user has been told.
        If InsightReportDesign.isReport AndAlso InsightReportDesign.asReport.Template <> "" Then
            InsightReportDesign.asReport.TemplateDesign = OpenTemplateDesign(InsightReportDesign)
        End If

    End Sub

    ''' <summary>
    ''' Resolves the template file name from the report and reads it as a template with the report
    ''' as its parent. Returns Nothing for an empty template name, a missing file or a read failure,
    ''' showing a message in the last two cases.
    ''' </summary>
    Friend Function OpenTemplateDesign(InsightReportDesign As InsightReport) As InsightReportShared
        If InsightReportDesign.Template = "" Then
            Return Nothing
        End If
        Dim TemplateFileName As String = ""
        ' A bare file name is placed in the report's Source folder; for example Template
        ' "Standard" with Source "Designs" becomes "Designs\Standard.tplx". A template name that
        ' already has a folder is used as given.
        If System.IO.Path.GetDirectoryName(InsightReportDesign.Template) = "" AndAlso InsightReportDesign.Source <> "" Then
            TemplateFileName = InsightReportDesign.Source & "\"
        End If
        TemplateFileName &= InsightReportDesign.Template
        ' The ".tplx" extension is added only when the name has none, so "Standard.xml" is kept as
        ' it is.
        If System.IO.Path.GetExtension(TemplateFileName) = "" Then
            TemplateFileName &= ".tplx"
        End If

        Dim FileExists As Boolean = New System.IO.FileInfo(TemplateFileName).Exists

        If FileExists Then
            ' Parent is set before reading so ReadImages marks every image read from this template
            ' as coming from the template, which keeps those images out of the report's own saved
            ' Images block.
            Dim Template As New InsightReportTemplate
            Template.Parent = InsightReportDesign

            Dim customizationsettings As New Xml.XmlReaderSettings()
            customizationsettings.ConformanceLevel = Xml.ConformanceLevel.Fragment
            customizationsettings.IgnoreWhitespace = True
            customizationsettings.IgnoreComments = True
            Dim Stream As System.IO.FileStream = Nothing
            Dim CustomizationReader As Xml.XmlReader = Nothing
            Try
                Stream = New System.IO.FileStream(TemplateFileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                CustomizationReader = Xml.XmlReader.Create(Stream, customizationsettings)
                CustomizationReader.MoveToContent()
                If CustomizationReader.Name.ToLower = "template" Then
                    ' A separate serialiser reads the template so its definition version and
                    ' sub-area counter do not change the state of this instance, which may still
                    ' be reading the report.
                    Dim ReportSerialiser As New ReportSerialiser
                    ReportSerialiser.ReadReportAttributes(CustomizationReader, Template)
                Else
                    ' Only a "template" root is accepted here; a report file named as a template
                    ' is rejected.
                    Throw New Exception("The file does not contain a report definition")
                End If
                CustomizationReader.Close()
                Stream.Close()
                Return Template
            Catch ex As Exception
                ' Both reader and stream are closed whichever step failed, then the error is shown
                ' and Nothing returned.
                If CustomizationReader IsNot Nothing Then CustomizationReader.Close()
                If Stream IsNot Nothing Then Stream.Close()
                BaseViewModel.DisplayErrorMessage("Open Template", "The associated template definition " & TemplateFileName & " could not be read " & ex.Message, True)
                Return Nothing
            End Try

        Else
            ' A missing file is reported and the report keeps no template design.
            BaseViewModel.DisplayErrorMessage("Open Template", "The associated template definition " & TemplateFileName & " does no exist", True)
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Recursive reader for the children of one element. Depth is the owning element's depth:
    ''' reading stops at the first node at that depth or shallower, which is the owner's end tag or
    ''' next sibling. CurrentElement is the object new children attach to, and InsightReportDesign
    ''' is the design used for definitions, images and formula lookups.
    ''' </summary>
    Private Sub ReadXMLLevel(Depth As Integer, Reader As Xml.XmlReader, CurrentElement As Object, InsightReportDesign As InsightReportBase)

        ' The outer loop advances the reader by one node; the inner loop lets a node be handled
        ' without another Read.
        Do While Reader.Read()
            Dim ExitLoop As Boolean = False
            ' When a nested ReadXMLLevel or ReadDetailAttributes returns, the reader already sits
            ' on the next unhandled node, so ExitLoop stays False and that node is examined here
            ' directly. Handlers that leave the reader on their own element set ExitLoop so the
            ' outer Read moves past it.
            Do While Not ExitLoop And Not Reader.EOF

                ' Reaching the owner's depth or above means its subtree is done; the caller sees
                ' the reader on that node.
                If Reader.Depth <= Depth Then Return
                ' IsStartElement also moves to content first; end tags and other nodes fall
                ' through to the else branch and are stepped over.
                If Reader.IsStartElement Then
                    Dim ElementName As String = Reader.Name.ToLower
                    Try
                        Select Case Reader.Name.ToLower
                            ' Container elements recurse with no current element, because their
                            ' children (definitions, formulas, images, sort columns) attach to the
                            ' design, not to an owner. The older names localfields and
                            ' localvariables are still accepted.
                            Case "localfields", "localvariables", "localfielddefinitions"
                                'Read for localvariable
                                ReadXMLLevel(Reader.Depth, Reader, Nothing, InsightReportDesign)


                            Case "formulafielddefinitions"
                                ReadXMLLevel(Reader.Depth, Reader, Nothing, InsightReportDesign)

                            Case "images"
                                ReadXMLLevel(Reader.Depth, Reader, Nothing, InsightReportDesign)

                            Case "formulas"
                                ReadXMLLevel(Reader.Depth, Reader, Nothing, InsightReportDesign)

                            ' ReadFormula consumes the attributes and the formula text; the outer
                            ' Read then moves on.
                            Case "formula"
                                ReadFormula(Reader, InsightReportDesign)
                                ExitLoop = True
                                ' The jump lands at the end of the Try, which has the same effect
                                ' as leaving the case.
                                GoTo ExitSelect
                            ' Publish applies to full reports; ReadPublishAttributes expects an
                            ' InsightReport.
                            Case "publish"
                                ReadPublishAttributes(Reader, InsightReportDesign)
                                ExitLoop = True
                                GoTo ExitSelect
                            Case "orderby"
                                ReadXMLLevel(Reader.Depth, Reader, Nothing, InsightReportDesign)

                            ' Each sort column is appended in file order, so sort priority is
                            ' preserved.
                            Case "orderbycolumn"
                                ReadOrderByAttributes(Reader, InsightReportDesign)
                                ExitLoop = True
                                GoTo ExitSelect

                            ' The older element names localfield and localvariable are read like
                            ' localfielddefinition.
                            Case "localfield", "localvariable", "localfielddefinition"
                                ReadLocalFieldDefinition(Reader, InsightReportDesign)
                                ExitLoop = True
                                GoTo ExitSelect

                            Case "formulafielddefinition"
                                ReadFormulaFieldDefinition(Reader, InsightReportDesign)
                                ExitLoop = True
                                GoTo ExitSelect

                            ' Entries of the Images block. Image children of a display object are
                            ' consumed by ReadImageAttributes and do not reach this case.
                            Case "image"
                                ReadImages(Reader, InsightReportDesign)
                                ExitLoop = True
                                GoTo ExitSelect

                            ' The band is attached to the current element, which must be a
                            ' segment, before its children are read with the band as owner.
                            ' Afterwards an empty band header or footer gets the same hidden
                            ' placeholder sub-area as the report-level areas.
                            Case "band"
                                Dim NewBand As Band = ReadBandAttributes(Reader, CurrentElement)
                                ReadXMLLevel(Reader.Depth, Reader, NewBand, InsightReportDesign)

                                ' The placeholder names continue the shared counter, so they never
                                ' repeat names generated earlier in the same read.
                                If NewBand.Header.SubAreas.Count = 0 Then
                                    Dim NewSubArea As New SubArea(NewBand.Header)
                                    NewSubArea.Visible = New BooleanFormula(NewSubArea, "Visible", False)
                                    NewSubArea.Name = "SubArea_" & NextSubAreaID
                                    NewSubArea.Height = 10

                                    NextSubAreaID += 1
                                    NewBand.Header.SubAreas.Add(NewSubArea)
                                    NewBand.Header.Visible = New BooleanFormula(NewBand.Header, "Visible", False)

                                End If

                                If NewBand.Footer.SubAreas.Count = 0 Then
                                    Dim NewSubArea As New SubArea(NewBand.Footer)
                                    NewSubArea.Visible = New BooleanFormula(NewSubArea, "Visible", False)
                                    NewSubArea.Name = "SubArea_" & NextSubAreaID
                                    NewSubArea.Height = 10

                                    NextSubAreaID += 1
                                    NewBand.Footer.SubAreas.Add(NewSubArea)

                                    NewBand.Footer.Visible = New BooleanFormula(NewBand.Footer, "Visible", False)
                                End If

                                GoTo ExitSelect
                            ' The current element must be the report or template. The fixed name
                            ' "__PageHeader" is the name that formulas and shape BottomSubArea
                            ' values refer to.
                            Case "pageheader"
                                Dim AreaBase As AreaBase = CType(CurrentElement, InsightReportShared).PageHeader
                                ' Area names are assigned while reading rather than taken from the
                                ' file, so formulas and shapes depend on these exact strings.
                                AreaBase.Name = "__PageHeader"
                                Dim AreaHeight As Short
                                ReaderAreaBaseAttributes(Reader, AreaBase, AreaHeight)
                                'Get the height and create a new subrea

                                If DefinitionXMLVersion < 3 Then
                                    ' Definitions before version 3 have no SubArea elements, so
                                    ' one sub-area is created with the area's stored height and
                                    ' the display objects are read into it. For example a version
                                    ' 2 page header with Height="40" becomes one sub-area of
                                    ' height 40 holding all its objects.
                                    Dim NewSubArea As New SubArea(AreaBase)
                                    NewSubArea.Name = "SubArea_" & NextSubAreaID
                                    NextSubAreaID += 1
                                    AreaBase.SubAreas.Add(NewSubArea)
                                    NewSubArea.Height = AreaHeight
                                    ReadXMLLevel(Reader.Depth, Reader, NewSubArea, InsightReportDesign)
                                Else
                                    ReadXMLLevel(Reader.Depth, Reader, AreaBase, InsightReportDesign)
                                End If

                                ' Every field in the page header is set to evaluate at the
                                ' write-report stage, replacing whatever EvaluateDuring was read
                                ' for it.
                                For Each subarea In AreaBase.SubAreas
                                    For Each DisplayObject In subarea.DisplayObjects
                                        If TypeOf (DisplayObject) Is BaseField Then
                                            CType(DisplayObject, BaseField).EvaluateDuring = ReportStageEnum.WriteReport
                                        End If
                                    Next
                                Next
                            ' Same handling as the page header, under the fixed name
                            ' "__PageFooter", including the forced evaluation stage for its
                            ' fields.
                            Case "pagefooter"
                                Dim AreaBase As AreaBase = CType(CurrentElement, InsightReportShared).PageFooter
                                AreaBase.Name = "__PageFooter"
                                Dim AreaHeight As Short
                                ReaderAreaBaseAttributes(Reader, AreaBase, AreaHeight)

                                If DefinitionXMLVersion < 3 Then
                                    'Get the height and create a new subrea
                                    Dim NewSubArea As New SubArea(AreaBase)
                                    NewSubArea.Name = "SubArea_" & NextSubAreaID
                                    NextSubAreaID += 1
                                    AreaBase.SubAreas.Add(NewSubArea)
                                    NewSubArea.Height = AreaHeight
                                    ReadXMLLevel(Reader.Depth, Reader, NewSubArea, InsightReportDesign)
                                Else
                                    ReadXMLLevel(Reader.Depth, Reader, AreaBase, InsightReportDesign)
                                End If

                                For Each subarea In AreaBase.SubAreas
                                    For Each DisplayObject In subarea.DisplayObjects
                                        If TypeOf (DisplayObject) Is BaseField Then
                                            CType(DisplayObject, BaseField).EvaluateDuring = ReportStageEnum.WriteReport
                                        End If
                                    Next
                                Next

                            ' Header of a band or of the report. A band's header is named after
                            ' the band, for example band "Region" gives "Region_Header"; the
                            ' report's header is "__ReportHeader".
                            Case "header"
                                ' The current element must be a segment (report, template,
                                ' sub-report or band), since the header is taken from it rather
                                ' than created.
                                Dim AreaBase As AreaBase = CType(CurrentElement, SegmentBase).Header
                                If TypeOf (CurrentElement) Is Band Then
                                    AreaBase.Name = CType(CurrentElement, Band).Name & "_Header"
                                Else
                                    AreaBase.Name = "__ReportHeader"
                                End If
                                Dim AreaHeight As Short
                                ReaderAreaBaseAttributes(Reader, AreaBase, AreaHeight)

                                If DefinitionXMLVersion < 3 Then
                                    'Get the height and create a new subrea
                                    Dim NewSubArea As New SubArea(AreaBase)
                                    NewSubArea.Name = "SubArea_" & NextSubAreaID
                                    NextSubAreaID += 1
                                    AreaBase.SubAreas.Add(NewSubArea)
                                    NewSubArea.Height = AreaHeight
                                    ReadXMLLevel(Reader.Depth, Reader, NewSubArea, InsightReportDesign)
                                Else
                                    ReadXMLLevel(Reader.Depth, Reader, AreaBase, InsightReportDesign)
                                End If

                            ' Footer handling matches the header: "<band>_Footer" for bands and
                            ' "__ReportFooter" otherwise, with the same pre-version-3 sub-area
                            ' creation.
                            Case "footer"

                                Dim AreaBase As AreaBase = CType(CurrentElement, SegmentBase).Footer
                                If TypeOf (CurrentElement) Is Band Then
                                    AreaBase.Name = CType(CurrentElement, Band).Name & "_Footer"
                                Else
                                    AreaBase.Name = "__ReportFooter"
                                End If

                                Dim AreaHeight As Short
                                ReaderAreaBaseAttributes(Reader, AreaBase, AreaHeight)

                                If DefinitionXMLVersion < 3 Then
                                    'Get the height and create a new subrea
                                    Dim NewSubArea As New SubArea(AreaBase)
                                    NewSubArea.Name = "SubArea_" & NextSubAreaID
                                    NextSubAreaID += 1
                                    AreaBase.SubAreas.Add(NewSubArea)
                                    NewSubArea.Height = AreaHeight
                                    ReadXMLLevel(Reader.Depth, Reader, NewSubArea, InsightReportDesign)
                                Else
                                    ReadXMLLevel(Reader.Depth, Reader, AreaBase, InsightReportDesign)
                                End If


                            ' ReadDetailAttributes creates the detail, reads its children and
                            ' appends it to the current segment.
                            Case "detail"
                                Dim AreaBase As AreaBase = ReadDetailAttributes(Reader, CurrentElement, InsightReportDesign)

                                ' Only a band's detail gets a name here, "<band>_Detail"; a
                                ' report-level detail keeps the name the Detail constructor gives
                                ' it.
                                If TypeOf (CurrentElement) Is Band Then
                                    AreaBase.Name = CType(CurrentElement, Band).Name & "_Detail"
                                End If

                            ' The current element must be an area. The sub-area is added before
                            ' its children are read, so display objects read inside it already
                            ' have a reachable parent chain.
                            Case "subarea"
                                Dim NewSubArea As New SubArea(CType(CurrentElement, AreaBase))
                                ReadSubAreaAttributes(Reader, NewSubArea)
                                CType(CurrentElement, AreaBase).SubAreas.Add(NewSubArea)
                                ReadXMLLevel(Reader.Depth, Reader, NewSubArea, InsightReportDesign)

                            Case "displayobject"
                                ' When the owner is an area, a sub-area is added only if the area
                                ' has none, and the object goes into the area's first sub-area.
                                If TypeOf (CurrentElement) Is AreaBase Then
                                    If CType(CurrentElement, AreaBase).SubAreas.Count = 0 Then
                                        Dim NewSubArea As New SubArea(CType(CurrentElement, AreaBase))
                                        NewSubArea.Name = "SubArea_" & NextSubAreaID
                                        NextSubAreaID += 1
                                        CType(CurrentElement, AreaBase).SubAreas.Add(NewSubArea)
                                    End If
                                    ReadDisplayObjectAttributes(Reader, CType(CurrentElement, AreaBase).SubAreas(0), InsightReportDesign)
                                Else
                                    ' Otherwise the current element must be a sub-area, as it is
                                    ' when a pre-version-3 area was read through its synthesised
                                    ' sub-area.
                                    ReadDisplayObjectAttributes(Reader, CurrentElement, InsightReportDesign)

                                End If

                                ' ReadDisplayObjectAttributes consumes the object's own element
                                ' and typed child; the outer Read moves past them.
                                ExitLoop = True
                                GoTo ExitSelect


                            ' An unrecognised element is not skipped as a whole: the outer Read
                            ' steps into it and its children are still dispatched by this loop at
                            ' their own depth.
                            Case Else
                                ExitLoop = True
                                GoTo ExitSelect

                        End Select


ExitSelect:
                    Catch ex As Exception
                        ' A failing element is reported and reading carries on with the next
                        ' node, so one bad element does not abort the load. The design may then
                        ' be partly filled.
                        Bootstrapper.PlatformHelper.DisplayErrorMessage("Read Definition", ex.Message, True)
                        ExitLoop = True
                    End Try
                Else
                    ' End tags and text nodes are passed over one Read at a time.
                    ExitLoop = True
                End If

            Loop

        Loop
    End Sub

    ''' <summary>
    ''' Reads a SubArea element's attributes. A Visible or NewPage value of "formula" becomes a
    ''' BooleanFormula with a True default; the formula text itself arrives later from the Formulas
    ''' block, where ReadFormula finds this sub-area by name.
    ''' </summary>
    Private Sub ReadSubAreaAttributes(Reader As Xml.XmlReader, SubArea As SubArea)

        Do While Reader.MoveToNextAttribute
            Select Case Reader.Name.ToLower
                Case "name"
                    SubArea.Name = Reader.Value
                Case "visible"
                    ' Any other Visible value is handed to the BooleanFormula constructor as the
                    ' plain stored value.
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
        ' Back from the last attribute to the element so the caller's Reader.Depth is the
        ' sub-area's depth.
        Reader.MoveToElement()
    End Sub

    ''' <summary>
    ''' Creates a detail under the given segment, reads its attributes and children, then appends
    ''' it. Unlike a sub-area, the detail joins its segment only after its children have been read.
    ''' </summary>
    Private Function ReadDetailAttributes(Reader As Xml.XmlReader, Segment As SegmentBase, InsightReportDesign As InsightReportBase) As Detail
        Dim _Detail As New Detail(Segment)
        Dim AreaHeight As Short
        ReaderAreaBaseAttributes(Reader, _Detail, AreaHeight)

        ' Before version 3 the detail's stored height goes to a synthesised sub-area that receives
        ' all its display objects.
        If DefinitionXMLVersion < 3 Then
            'Get the height and create a new subrea
            Dim NewSubArea As New SubArea(_Detail)
            NewSubArea.Name = "SubArea_" & NextSubAreaID
            NextSubAreaID += 1
            _Detail.SubAreas.Add(NewSubArea)
            NewSubArea.Height = AreaHeight
            ReadXMLLevel(Reader.Depth, Reader, NewSubArea, InsightReportDesign)
        Else
            ReadXMLLevel(Reader.Depth, Reader, _Detail, InsightReportDesign)
        End If

        ' Appending after reading means the segment's Details list never holds a half-read detail.
        Segment.Details.Add(_Detail)
        Reader.MoveToElement()
        Return _Detail
    End Function
    ''' <summary>
    ''' Reads an area's attributes. Height is not stored on the area; it is passed back ByRef so
    ''' pre-version-3 callers can size the sub-area they create, and newer definitions ignore it.
    ''' </summary>
    Private Sub ReaderAreaBaseAttributes(Reader As Xml.XmlReader, Area As AreaBase, ByRef AreaHeight As Short)

        ' Type-specific names cast the area to Detail, Footer or Header; they appear only on areas
        ' of that type because the writer emits them by runtime type.
        Do While Reader.MoveToNextAttribute
            Select Case Reader.Name.ToLower
                Case "visible"
                    If Reader.Value.ToLower = "formula" Then
                        Area.Visible = New BooleanFormula(Area, "Visible", True)
                    Else
                        Area.Visible = New BooleanFormula(Area, "Visible", Reader.Value)
                    End If

                Case "height"
                    ' The string converts to Short implicitly; for version 3 and later the value
                    ' is unused.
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
    ''' Creates a band, reads its attributes and adds it to the owning segment through AddBand
    ''' before returning it for its children to be read.
    ''' </summary>
    Private Function ReadBandAttributes(Reader As Xml.XmlReader, Segment As SegmentBase) As Band
        Dim NewBand As New Band
        NewBand.Parent = Segment
        Do While Reader.MoveToNextAttribute
            Select Case Reader.Name.ToLower
                Case "name"
                    NewBand.Name = Reader.Value
                Case "banddatacolumn"
                    NewBand.BandDataColumn = Reader.Value
                Case "newpage"
                    NewBand.NewPage = Reader.Value
                Case "orderby"
                    ' OrderBy is always built from the stored value, while GroupBy below also
                    ' recognises the "formula" marker.
                    NewBand.OrderBy = New BooleanFormula(NewBand, "OrderBy", Reader.Value)
                Case "keeptogether"
                    NewBand.KeepTogether = Reader.Value
                Case "groupby"
                    ' "formula" means the real expression comes later from the Formulas block; the
                    ' placeholder default is True.
                    If Reader.Value.ToLower = "formula" Then
                        NewBand.GroupBy = New BooleanFormula(NewBand, "GroupBy", True)
                    Else
                        NewBand.GroupBy = New BooleanFormula(NewBand, "GroupBy", Reader.Value)
                    End If


            End Select
        Loop

        ' The band joins its parent before its areas are read, so lookups by name can already
        ' reach it.
        Segment.AddBand(NewBand)
        Reader.MoveToElement()
        Return NewBand
    End Function


    ''' <summary>
    ''' Reads one DisplayObject element in two steps: shared attributes go into locals, then the
    ''' object of the chosen type is created, its typed child element read, and the shared values
    ''' applied last. Defaults apply when an attribute is missing: data field type, zero sizes and
    ''' offsets, zero opacity, left alignment, transparent background, black foreground.
    ''' </summary>
    Private Sub ReadDisplayObjectAttributes(Reader As Xml.XmlReader, SubArea As SubArea, InsightReportDesign As InsightReportBase)
        Dim Name As String = ""

        ' Data field is the fallback type when no DisplayObjectType attribute is present.
        Dim DisplayObjectType As DisplayObjectTypeEnum = DisplayObjectTypeEnum.DataField
        Dim Width As Short = 0
        Dim Height As Short = 0
        Dim Opacity As Double = 0
        Dim HorizontalAlignment As HorizontalAlignmentEnum = HorizontalAlignmentEnum.Left
        Dim HorizOffset As Short = 0
        Dim VertOffset As Short = 0
        Dim Background As String = "Transparent"
        Dim Foreground As String = "Black"
        Dim LocalFieldName As String = ""
        Dim VisibleValue As String = ""

        Dim _DisplayObject As DisplayObject
        Do While Reader.MoveToNextAttribute
            Select Case Reader.Name.ToLower
                Case "name"
                    Name = Reader.Value

                Case "height"
                    Height = Reader.Value
                Case "width"
                    Width = Reader.Value
                Case "horizontalalignment"
                    ' Alignment is stored as its numeric enum value; "0", "1" and "2" map to left,
                    ' centre and right, and any other value keeps left.
                    Select Case Reader.Value.ToString
                        Case "0"
                            HorizontalAlignment = HorizontalAlignmentEnum.Left
                        Case "1"
                            HorizontalAlignment = HorizontalAlignmentEnum.Centre
                        Case "2"
                            HorizontalAlignment = HorizontalAlignmentEnum.Right
                    End Select

                Case "horizoffset"
                    HorizOffset = Reader.Value
                Case "vertoffset"
                    VertOffset = Reader.Value
                Case "background"
                    Background = Reader.Value
                Case "foreground"
                    Foreground = Reader.Value
                Case "opacity"
                    Opacity = Reader.Value
                Case "localfieldname"
                    LocalFieldName = Reader.Value
                Case "visible"
                    VisibleValue = Reader.Value
                ' The pre-version-3 rules below inspect Name, so they rely on the name attribute
                ' coming before displayobjecttype, which is the order SerialiseDisplayObjects
                ' writes them.
                Case "displayobjecttype"
                    Select Case Reader.Value.ToLower

                        Case "datafield"
                            DisplayObjectType = DisplayObjectTypeEnum.DataField
                            ' Legacy names starting with "__" other than "__PageNo" and
                            ' "__ReportDate" become local fields. When the second-to-last
                            ' character is "_", the last two characters are dropped first, so
                            ' "__Count_3" looks up "__Count" while "__Total" looks up "__Total"
                            ' unchanged.
                            If DefinitionXMLVersion < 3 Then
                                'Make an allowance for pre version 3 Definition, as page no and date were not going to be part of the def
                                'List of Special format fields - when reading in the xml definitions before version 3, switch dataFields to SpecialFields
                                'They are __PageNo, __PageNoOf, __ReportDate and any field that starts with __ and ends with _<Number>, eg __MyDate_2 
                                If Name = "__PageNo" Then

                                    DisplayObjectType = DisplayObjectTypeEnum.SpecialField
                                ElseIf Name = "__ReportDate" OrElse Name.Substring(0, 2) <> "__" Then
                                    'Do nothing
                                Else
                                    'Get the substring
                                    Dim LocalFieldNameSub As String = Name
                                    'if it is a date, remove the _x at the end

                                    If LocalFieldNameSub.Substring(LocalFieldNameSub.Length - 2, 1) = "_" Then LocalFieldNameSub = LocalFieldNameSub.Substring(0, LocalFieldNameSub.Length - 2) 'This is a local field then
                                    DisplayObjectType = DisplayObjectTypeEnum.LocalField
                                    ' The lookup needs the local field definitions to be read
                                    ' already, which the writer's order gives, and it uses the
                                    ' design as a full report. Without a match LocalFieldName
                                    ' stays empty.
                                    If InsightReportDesign.asReport.LocalFieldDefinitions.ContainsKey(LocalFieldNameSub) Then
                                        LocalFieldName = LocalFieldNameSub
                                    End If

                                End If
                            End If
                        ' "pagenofield" is an older name for a special field.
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
                        Case "shape"
                            DisplayObjectType = DisplayObjectTypeEnum.Shape
                        Case "image"
                            DisplayObjectType = DisplayObjectTypeEnum.Image
                        Case "subreport"
                            DisplayObjectType = DisplayObjectTypeEnum.SubReport
                        ' An unknown type name is reported and the type stays at its previous
                        ' value, the data field default unless set earlier.
                        Case Else
                            Bootstrapper.PlatformHelper.DisplayErrorMessage("Read Display Object VBalue", "Unknown field type " & Reader.Value.ToLower, True)
                    End Select

            End Select
        Loop

        'Create the new display object
        _DisplayObject = Nothing
        ' Each typed reader below starts with Reader.Read to step from the DisplayObject element
        ' onto its typed child.
        Select Case DisplayObjectType
            Case DisplayObjectTypeEnum.DataField
                ' The object is built with its sub-area and name, then filled from the child's
                ' attributes before being added to the sub-area.
                _DisplayObject = New DataField(SubArea, Name)
                ReadDataFieldAttributes(Reader, _DisplayObject)
                SubArea.DisplayObjects.Add(_DisplayObject)
            Case DisplayObjectTypeEnum.LocalField
                _DisplayObject = New LocalField(SubArea, Name)
                ReadLocalFieldAttributes(Reader, _DisplayObject)
                SubArea.DisplayObjects.Add(_DisplayObject)


                ' For old definitions the local field name derived from the legacy display name
                ' replaces whatever the child element held.
                If DefinitionXMLVersion < 3 Then
                    'Local file name has been read from a version 2 def
                    CType(_DisplayObject, LocalField).LocalFieldName = LocalFieldName
                End If

            Case DisplayObjectTypeEnum.FormulaField
                _DisplayObject = New FormulaField(SubArea, Name)
                ReadFormulaFieldAttributes(Reader, _DisplayObject)
                SubArea.DisplayObjects.Add(_DisplayObject)

            Case DisplayObjectTypeEnum.SpecialField
                _DisplayObject = New SpecialField(SubArea, Name)
                ' Before version 5 the special field type defaults to page number; this runs
                ' before the attributes so an explicit SpecialFieldType still wins.
                If DefinitionXMLVersion < 5 Then
                    'Set the default field, so upgraded report will show exactly as defined
                    CType(_DisplayObject, SpecialField).SpecialFieldType = SpecialFieldTypeEnum.PageNo
                End If
                ReadSpecialFieldAttributes(Reader, _DisplayObject)
                SubArea.DisplayObjects.Add(_DisplayObject)

            Case DisplayObjectTypeEnum.TextField
                _DisplayObject = New TextField(SubArea, Name)
                ReadTextFieldAttributes(Reader, _DisplayObject)
                SubArea.DisplayObjects.Add(_DisplayObject)

            Case DisplayObjectTypeEnum.SummaryField
                _DisplayObject = New SummaryField(SubArea, Name)
                CType(_DisplayObject, SummaryField).BandName = SubArea.Parent.Parent.Name 'SubArea.Parent is always an Area base. If Area base is a band, .parent will be a segment base, .parent of the segment base will be the band
                ReadSummaryFieldAttributes(Reader, _DisplayObject)
                SubArea.DisplayObjects.Add(_DisplayObject)

            Case DisplayObjectTypeEnum.Shape
                ' ReadShapeAttributes picks the shape class from its attributes and returns the
                ' object ready to add.
                _DisplayObject = ReadShapeAttributes(Reader, SubArea, Name)
                SubArea.DisplayObjects.Add(_DisplayObject)

            Case DisplayObjectTypeEnum.Image
                _DisplayObject = New ImageDisplay(SubArea, Name)
                ' The image key defaults to the object's name; an ImageKey or ImageName on the
                ' child element replaces it.
                CType(_DisplayObject, ImageDisplay).ImageKey = Name
                ReadImageAttributes(Reader, _DisplayObject)
                SubArea.DisplayObjects.Add(_DisplayObject)
            Case DisplayObjectTypeEnum.SubReport

                'Read in subreport info
                If DefinitionXMLVersion < 8 Then
                    HorizOffset = 0
                End If

                ' The sub-report design is created with the outer design and takes the display
                ' object's name.
                Dim SubInsightReportDesign As New InsightSubReport(InsightReportDesign)
                SubInsightReportDesign.Name = Name
                _DisplayObject = New SubReport(SubArea, SubInsightReportDesign)
                _DisplayObject.Name = Name
                ' Visible is applied only when the DisplayObject element carried it; "formula"
                ' creates a True-default placeholder that ReadFormula later fills.
                If VisibleValue <> "" Then
                    If VisibleValue.ToLower = "formula" Then
                        _DisplayObject.Visible = New BooleanFormula(_DisplayObject, "Visible", True)
                    Else
                        _DisplayObject.Visible = New BooleanFormula(_DisplayObject, "Visible", VisibleValue)
                    End If
                End If
                SubArea.DisplayObjects.Add(_DisplayObject)
                ' ReadSubReportAttributes steps onto the SubReport element; the nested read then
                ' uses the sub-report as both owner and design, so its areas, definitions and
                ' formulas attach to the sub-report.
                ReadSubReportAttributes(SubInsightReportDesign, Reader)
                ReadXMLLevel(Reader.Depth, Reader, SubInsightReportDesign, SubInsightReportDesign)

        End Select

        ' Shared values are applied after the typed reader, so they replace anything the
        ' constructor or child element set; an object saved without Opacity ends up with opacity
        ' 0.
        _DisplayObject.Height = Height
        _DisplayObject.Width = Width
        _DisplayObject.HorizontalAlignment = HorizontalAlignment
        _DisplayObject.HorizOffset = HorizOffset
        _DisplayObject.VertOffset = VertOffset
        _DisplayObject.Background = Background
        _DisplayObject.Foreground = Foreground
        _DisplayObject.Opacity = Opacity
        'Set the template element flag
        _DisplayObject.TemplateElement = InsightReportDesign.isTemplate
    End Sub
    ''' <summary>
    ''' Steps onto the DataField child and offers each attribute first to ReadBaseFieldAttributes,
    ''' then to the column check. Both "data" and "datacolumn" set the bound column.
    ''' </summary>
    Private Sub ReadDataFieldAttributes(Reader As Xml.XmlReader, ByRef DataField As DataField)
        ' Moves from the DisplayObject element to its first child, which the writer always makes
        ' the typed element.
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
    ''' <summary>
    ''' Same pattern as data fields, with the local field name as the extra attribute.
    ''' </summary>
    Private Sub ReadLocalFieldAttributes(Reader As Xml.XmlReader, ByRef LocalField As LocalField)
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

    ''' <summary>
    ''' Same pattern, with the formula name that links to a formula field definition.
    ''' </summary>
    Private Sub ReadFormulaFieldAttributes(Reader As Xml.XmlReader, ByRef FormulaField As FormulaField)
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
    ''' Reads the special field's child. Besides the shared attributes only "currentdate" and
    ''' "pageno" are recognised; any other type value leaves the current type.
    ''' </summary>
    Private Sub ReadSpecialFieldAttributes(Reader As Xml.XmlReader, ByRef SpecialField As SpecialField)
        Reader.Read()
        Do While Reader.MoveToNextAttribute
            ReadBaseFieldAttributes(Reader, SpecialField)
            Select Case Reader.Name.ToLower
                Case "specialfieldtype"
                    ' Unrecognised values keep the default set before this call, page number for
                    ' definitions below version 5.
                    Select Case Reader.Value.ToLower
                        Case "currentdate"
                            SpecialField.SpecialFieldType = SpecialFieldTypeEnum.CurrentDate
                        Case "pageno"
                            SpecialField.SpecialFieldType = SpecialFieldTypeEnum.PageNo
                    End Select

            End Select
        Loop

        ' For definitions before version 3 a special field whose type is still the enum's zero
        ' value gets the format "Page # of #", unless it already has exactly that format.
        If DefinitionXMLVersion < 3 AndAlso CInt(SpecialField.SpecialFieldType) = 0 AndAlso (SpecialField.Format <> "Page # of #") Then
            SpecialField.Format = "Page # of #"
        End If


        ' Special fields are always set to evaluate at the write-report stage, replacing any
        ' stored EvaluateDuring.
        SpecialField.EvaluateDuring = ReportStageEnum.WriteReport

        Reader.MoveToElement()
    End Sub

    Private Sub ReadTextFieldAttributes(Reader As Xml.XmlReader, ByRef TextField As TextField)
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

        'if the text value contains both { and }, then mark it as embeded data fields
        If DefinitionXMLVersion < 3 Then
            ' Old definitions had no flag, so it is derived from the text: "Total {Amount}"
            ' contains both braces and gives True, while "Total" gives False. Newer definitions
            ' keep the stored attribute.
            With TextField
                If TextField.DataValue.IndexOf("{") >= 0 And TextField.DataValue.IndexOf("}") >= 0 Then
                    TextField.EmbeddedDataFields = True
                Else
                    TextField.EmbeddedDataFields = False
                End If


            End With
        End If
        Reader.MoveToElement()
    End Sub

    ''' <summary>
    ''' Reads the summary field child; a stored BandName replaces the band name derived from the
    ''' field's position.
    ''' </summary>
    Private Sub ReadSummaryFieldAttributes(Reader As Xml.XmlReader, ByRef SummaryField As SummaryField)
        Reader.Read()
        Do While Reader.MoveToNextAttribute
            ReadBaseFieldAttributes(Reader, SummaryField)
            Select Case Reader.Name.ToLower
                Case "detailfieldname"
                    SummaryField.DetailFieldName = Reader.Value
                Case "fieldsummarytype"
                    ' Only the five listed names are recognised; any other value leaves the
                    ' summary type unchanged.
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
    ''' Collects shape attributes from the typed child, then returns a LineShape or RectangleShape;
    ''' any other shape type returns Nothing. "bottomarea" is honoured only for definitions before
    ''' version 3, which used that name for the bottom sub-area.
    ''' </summary>
    Private Function ReadShapeAttributes(Reader As Xml.XmlReader, subarea As SubArea, Name As String) As DisplayObject
        Dim ShapeType As ShapeTypeEnum
        Dim NewObject As DisplayObject
        Dim LineShapeType As LineShapeTypeEnum
        Dim BottomSubArea As String = ""
        Dim BottomVertOffset As Integer = 0
        Dim RadiusX As Short = 0
        Dim RadiusY As Short = 0

        ' Moves from the DisplayObject element onto the Shape child.
        Reader.Read()
        Do While Reader.MoveToNextAttribute
            Select Case Reader.Name.ToLower
                ' Newer definitions use "bottomsubarea"; an old file's "bottomarea" is ignored
                ' from version 3 on.
                Case "bottomarea"
                    If DefinitionXMLVersion < 3 Then
                        BottomSubArea = Reader.Value
                    End If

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
                    Dim Border As Boolean = Reader.Value
                Case "borderstrokethickness"
                    Dim PenWidth As Short = Reader.Value
                Case "borderstroke"
                    Dim Border As String = Reader.Value
            End Select
        Loop
        'Fix the shape header, footer error in pre 3.1.0 versions
        If DefinitionXMLVersion < 7 Then
            ' For definitions before version 7, doubled suffixes are mapped to the fixed area
            ' names ReadXMLLevel assigns; for example "__PageHeader_Footer" becomes "__PageFooter"
            ' and "__ReportHeader_Header" becomes "__ReportHeader".
            If BottomSubArea = "__PageHeader_Footer" Then
                BottomSubArea = "__PageFooter"
            End If
            If BottomSubArea = "__PageHeader_Header" Then
                BottomSubArea = "__PageHeader"
            End If
            If BottomSubArea = "__ReportFooter_Footer" Then
                BottomSubArea = "__ReportFooter"
            End If
            If BottomSubArea = "__ReportHeader_Header" Then
                BottomSubArea = "__ReportHeader"
            End If
        End If

        ' Back from the last attribute to the Shape element before the object is built.
        Reader.MoveToElement()
        'Now create the appropriate shape type
        Select Case ShapeType
            ' The line keeps its orientation; a LineShapeType value other than "horizontal" or
            ' "vertical" reads as a free line.
            Case ShapeTypeEnum.Line
                NewObject = New LineShape(subarea, Name) With {.BottomSubArea = BottomSubArea, .BottomVertOffset = BottomVertOffset, .ShapeType = ShapeType, .LineShapeType = LineShapeType}

            Case ShapeTypeEnum.Rectangle
                NewObject = New RectangleShape(subarea, Name) With {.BottomSubArea = BottomSubArea, .BottomVertOffset = BottomVertOffset, .ShapeType = ShapeType, .RadiusX = RadiusX, .RadiusY = RadiusY}
            ' Shape types other than line and rectangle produce no object.
            Case Else
                NewObject = Nothing


        End Select

        Return NewObject
    End Function

    ''' <summary>
    ''' Reads the image key from the first Image element under the display object. MoveToElement
    ''' first leaves any attribute the reader is on, since ReadToDescendant searches below the
    ''' current element. Without an Image child the key stays the object's name.
    ''' </summary>
    Private Sub ReadImageAttributes(Reader As Xml.XmlReader, ByRef Image As ImageDisplay)
        Reader.MoveToElement()
        'Moves to the first embedded image element
        If Reader.ReadToDescendant("Image") Then
            ' Either "imagename" or "imagekey" supplies the key; if both appear, the later one
            ' wins.
            Do While Reader.MoveToNextAttribute
                Select Case Reader.Name.ToLower
                    Case "imagename", "imagekey"
                        Image.ImageKey = Reader.Value
                End Select
            Loop
        End If
    End Sub
    ''' <summary>
    ''' Steps onto the SubReport element and reads the attributes a sub-report uses: margins,
    ''' background, data member, border and link filter. Page size, version and template attributes
    ''' are not read for sub-reports.
    ''' </summary>
    Private Sub ReadSubReportAttributes(SubInsightReportDesign As InsightSubReport, Reader As Xml.XmlReader)
        ' The SubReport element is the first child of the DisplayObject element.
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
                    SubInsightReportDesign.Background = Reader.Value
                Case "datamember"
                    SubInsightReportDesign.DataMember = Reader.Value
                Case "pageborder"
                    SubInsightReportDesign.PageBorder = Reader.Value
                Case "pageborderstroke"
                    SubInsightReportDesign.PageBorderStroke = Reader.Value
                Case "linkfilter"
                    SubInsightReportDesign.LinkFilter = Reader.Value
            End Select
        Loop
        Reader.MoveToElement()
    End Sub
    ''' <summary>
    ''' Called once per attribute with the reader positioned on it; names not listed are ignored so
    ''' the caller's type-specific Select can handle them.
    ''' </summary>
    Private Sub ReadBaseFieldAttributes(Reader As Xml.XmlReader, ByRef BaseField As BaseField)

        ' Names are compared in lower case, matching the mixed-case names SerializeBaseField
        ' writes.
        Select Case Reader.Name.ToLower
            Case "fontfamilyname"
                BaseField.FontFamilyName = Reader.Value
            Case "fontsize"
                BaseField.FontSize = Reader.Value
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
                    ' Any weight other than "bold" reads as normal.
                    Case Else
                        BaseField.FontWeight = TortenixCoreEnums.FontWeightEnum.Normal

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

                BaseField.BorderStrokeThickness = Reader.Value
            Case "borderstroke"
                BaseField.BorderStroke = Reader.Value
            Case "heightcangrow"
                BaseField.HeightCanGrow = Reader.Value
            Case "widthcangrow"
                BaseField.WidthCanGrow = Reader.Value
            Case "multiline"
                BaseField.MultiLine = Reader.Value
            Case "textdecoration"
                BaseField.TextDecoration = Reader.Value
            Case "datatype"
                ' "System.Integer" is not a .NET type name, so it is mapped to Int32. Other names
                ' go through Type.GetType, which resolves names without an assembly only for core
                ' library types and the calling assembly, and returns Nothing otherwise.
                If Reader.Value = "System.Integer" Then
                    BaseField.DataType = Type.GetType("System.Int32")
                Else
                    BaseField.DataType = Type.GetType(Reader.Value)
                End If


            Case "isrtf"
                BaseField.isRTF = Reader.Value
            Case "isxml"
                BaseField.isXML = Reader.Value
            Case "evaluateduring"
                BaseField.EvaluateDuring = Reader.Value
            Case "angle"
                BaseField.Angle = CType(Reader.Value, Integer)
            ' "formula" creates a True-default placeholder for ReadFormula to fill; other values
            ' are passed to the constructor as stored.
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
    ''' Reads one local field definition into the report's dictionary. The type defaults to String,
    ''' and an empty value counts as missing; a missing value becomes 0 for Decimal and "" for
    ''' String, and stays Nothing for other types. The design must be a full report.
    ''' </summary>
    Private Sub ReadLocalFieldDefinition(Reader As Xml.XmlReader, InsightReportDesign As InsightReportBase)
        Dim LocalFieldName As String = ""
        Dim DefaultData As Object = Nothing
        Dim DataType As Type = GetType(String)
        Do While Reader.MoveToNextAttribute
            Select Case Reader.Name.ToLower
                Case "name"
                    LocalFieldName = Reader.Value
                Case "datatype"
                    DataType = Type.GetType(Reader.Value)
                Case "defaultdatavalue", "datavalue", "data"
                    If Reader.Value <> "" Then
                        DefaultData = Reader.Value
                    End If
            End Select
        Loop

        ' For example a Decimal definition with DataValue="" ends up with default 0, while an
        ' Int32 one keeps Nothing.
        If DataType Is GetType(Decimal) And DefaultData Is Nothing Then
            DefaultData = 0
        ElseIf DataType Is GetType(String) And DefaultData Is Nothing Then
            DefaultData = ""
        End If

        ' The name is the dictionary key that local fields and the legacy rename rules look up.
        Dim LocalField As New LocalFieldDefinition(DataType, DefaultData)
        InsightReportDesign.asReport.LocalFieldDefinitions.Add(LocalFieldName, LocalField)
        Reader.MoveToElement()
    End Sub

    ''' <summary>
    ''' Adds a formula field definition with an empty formula; ReadFormula fills the formula when
    ''' the matching entry of the Formulas block is read, which the writer places after the
    ''' definitions.
    ''' </summary>
    Private Sub ReadFormulaFieldDefinition(Reader As Xml.XmlReader, InsightReportDesign As InsightReportBase)
        Dim FormulaFieldName As String = ""
        Dim DataType As Type = GetType(String)
        Do While Reader.MoveToNextAttribute
            Select Case Reader.Name.ToLower
                Case "name"
                    FormulaFieldName = Reader.Value
                Case "datatype"
                    DataType = Type.GetType(Reader.Value)
            End Select
        Loop

        ' The formula starts empty, so a definition with no Formulas entry keeps an empty formula.
        Dim FormulaField As New FormulaFieldDefinition(DataType, "")
        InsightReportDesign.FormulaFieldDefinitions.Add(FormulaFieldName, FormulaField)
        Reader.MoveToElement()
    End Sub


    ''' <summary>
    ''' Reads one entry of the Images block into the primary report's image collection. The key
    ''' comes from "key" or "name", the image name defaults to the key, the type defaults to BMP,
    ''' and ImageBinary, when present, is parsed back from its comma list.
    ''' </summary>
    Private Sub ReadImages(Reader As Xml.XmlReader, InsightReportDesign As InsightReportBase)
        Dim Key As String = ""
        Dim ImageName As String = ""
        Dim ImageBinaryString As String = ""
        Dim ImageType As ImageTypeEnum = ImageTypeEnum.BMP

        Do While Reader.MoveToNextAttribute
            Select Case Reader.Name.ToLower
                Case "name", "key"
                    Key = Reader.Value
                Case "imagename"
                    ImageName = Reader.Value
                Case "imagebinary"
                    ImageBinaryString = Reader.Value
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
        ' Files that store only a key still get a usable image name.
        If ImageName = "" Then ImageName = Key

        Dim ImageFromTemplate As Boolean = False

        ' Images read from a template that has a parent report are flagged, so SerializeReport
        ' leaves them out when the report is saved.
        If InsightReportDesign.isTemplate And InsightReportDesign.Parent IsNot Nothing Then
            ImageFromTemplate = True
        End If

        ' Without binary data the image is registered with a Nothing byte array; SerializeReport
        ' then writes no ImageBinary for it.
        If ImageBinaryString = "" Then
            InsightReportDesign.PrimaryReport.AvailableImages.Add(Key, New ReportImage(ImageType, ImageName, ImageFromTemplate, Nothing))
        Else
            Dim ImageStrings As String()
            ' "12,0,255" splits into three strings that become the bytes 12, 0 and 255. A value
            ' that is not a number from 0 to 255 raises a conversion error, which ReadXMLLevel
            ' reports before carrying on.
            ImageStrings = ImageBinaryString.Split(",")
            Dim BinaryImg(ImageStrings.Length - 1) As Byte
            ' The array was declared with upper bound Length - 1, giving exactly one byte per
            ' split value.
            For ArrayIndex = 0 To ImageStrings.Length - 1
                BinaryImg(ArrayIndex) = CType(ImageStrings(ArrayIndex), Byte)
            Next
            InsightReportDesign.PrimaryReport.AvailableImages.Add(Key, New ReportImage(ImageType, ImageName, ImageFromTemplate, BinaryImg))
        End If
        Reader.MoveToElement()
    End Sub

    ''' <summary>
    ''' Copies a "text" attribute into the report's SQL.
    ''' </summary>
    Private Sub ReadSQLAttributes(Reader As Xml.XmlReader, InsightReportDesign As InsightReport)
        Do While Reader.MoveToNextAttribute
            Select Case Reader.Name.ToLower
                Case "text"
                    InsightReportDesign.SQL = Reader.Value
            End Select
        Loop
        Reader.MoveToElement()
    End Sub

    ''' <summary>
    ''' Reads the Publish element. The document key is first defaulted to the report name, already
    ''' set from the root attributes, so a Publish element without publishdocumentkey keeps that
    ''' name. The older names publishuseridcolumn and publishusertype are still accepted.
    ''' </summary>
    Private Sub ReadPublishAttributes(Reader As Xml.XmlReader, InsightReportDesign As InsightReport)
        'Default the publish document key to the report name
        InsightReportDesign.PublishDocumentKey = InsightReportDesign.Name
        ' A later attribute replaces the default key.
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
                Case "publishdocumentcontacttype", "publishusertype"
                    InsightReportDesign.asReport.PublishDocumentContactType = Reader.Value

            End Select
        Loop
        Reader.MoveToElement()
    End Sub

    ''' <summary>
    ''' Reads one Formula element and assigns its text to the matching target, trying in order: a
    ''' local field definition to convert, a report formula field, an area property, a sub-area
    ''' property, then a display-object property. LocalFieldDefinitionFormula is reused as the
    ''' "already handled" flag between these stages. An empty ReportElementType, as in older files,
    ''' lets every stage try.
    ''' </summary>
    Private Sub ReadFormula(Reader As Xml.XmlReader, InsightReportDesign As InsightReportBase)
        Dim AreaName As String = ""
        Dim PropertyName As String = ""
        Dim Value As Object = Nothing
        Dim Formula As String = ""
        Dim ReportElementType As String = ""
        Dim LocalFieldDefinitionFormula As Boolean = False
        Do While Reader.MoveToNextAttribute
            Select Case Reader.Name.ToLower
                Case "reportelementname", "formulaname"
                    AreaName = Reader.Value
                Case "reportelementtype"
                    ReportElementType = Reader.Value
                Case "propertyname"
                    PropertyName = Reader.Value
                Case "default"
                    Value = Reader.Value
            End Select
        Loop

        ' Moves from the attributes onto the CDATA or text node inside the element, whose Value is
        ' the formula text.
        Reader.Read()
        Formula = Reader.Value

        'Now update the report element property
        'Make allowance as the definitions change. so if the element is no longer there just ignore it
        'First check if this formula is a local field formula.
        'If it is and we are using the new version, then move the formula to the formula object
        'and delete the local field definition
        LocalFieldDefinitionFormula = False
        ' Only full reports have local field definitions; the stage runs for untyped entries and
        ' for the older local field type name.
        If InsightReportDesign.isReport AndAlso (ReportElementType = "" Or ReportElementType = "Tortenix.Insight.LocalField") Then
            For Each LocalFieldKey In InsightReportDesign.asReport.LocalFieldDefinitions.Keys
                If AreaName = LocalFieldKey Then
                    'It is a localfield formula viewmodel
                    LocalFieldDefinitionFormula = True
                    'Create a new formulafieldDefinition and delete the local field definition
                    Dim NewFormulaDefinition As New FormulaFieldDefinition(InsightReportDesign.asReport.LocalFieldDefinitions.Item(LocalFieldKey).DataType, Formula)
                    'Remove the local field from the list, this will delete the association
                    InsightReportDesign.asReport.LocalFieldDefinitions.Remove(LocalFieldKey)
                    'Add the new formulafield to the definitions, this will associate the formula
                    InsightReportDesign.FormulaFieldDefinitions.Add(LocalFieldKey, NewFormulaDefinition)
                    ' Leaving the loop right after removing a key keeps the enumeration over Keys
                    ' from continuing on a collection that has changed.
                    Exit For
                End If
            Next
        End If
        'Now check if it is report formula
        If ReportElementType = "" Or ReportElementType = "Tortenix.Insight.BaseFormula" Then
            'Make allowance as the definitions change. so if the element is no longer there just ignore it
            If Not LocalFieldDefinitionFormula And PropertyName = "" Then
                ' Report formula fields are matched by name only when PropertyName is empty, which
                ' is how SerializeReportFormula writes them; per-element formulas always carry a
                ' property name.
                For Each FormulaFieldKey In InsightReportDesign.FormulaFieldDefinitions.Keys
                    If AreaName = FormulaFieldKey Then
                        InsightReportDesign.FormulaFieldDefinitions.Item(FormulaFieldKey).Formula = Formula
                        LocalFieldDefinitionFormula = True
                        Exit For
                    End If
                Next
            End If
        End If

        'Now check for the AreaBase case, if the report element is not a localfield or report formula
        If Not LocalFieldDefinitionFormula Then
            ' Accepts untyped entries, the older type names and the current runtime names of the
            ' area types. FindArea finds the area by name; the property is then matched by name
            ' among the AreaBase class's properties.
            If ReportElementType = "" Or ReportElementType = "Tortenix.Insight.AreaBase" Or ReportElementType = "Tortenix.Insight.Detail" Or ReportElementType = "Tortenix.Insight.Footer" Or ReportElementType = "Tortenix.Insight.Header" Or ReportElementType = GetType(AreaBase).ToString Or ReportElementType = GetType(Detail).ToString Or ReportElementType = GetType(Footer).ToString Or ReportElementType = GetType(Header).ToString Then
                'the formula is on an area base, so find the area and then find the property
                Dim InsightArea = InsightFunctions.FindArea(InsightReportDesign, AreaName)
                If InsightArea IsNot Nothing Then
                    ' Properties come from the AreaBase class, the same set
                    ' SerializeAreaBaseFormula wrote from.
                    Dim AreaBaseProperties As System.Reflection.PropertyInfo() = GetType(AreaBase).GetProperties
                    For PropertyCount = 0 To AreaBaseProperties.Length - 1
                        Dim Prop = AreaBaseProperties(PropertyCount)
                        If PropertyName = Prop.Name Then
                            Dim type = Prop.PropertyType
                            If Prop.PropertyType.BaseType Is GetType(BaseFormula) Then
                                If Prop.PropertyType Is GetType(BooleanFormula) Then
                                    ' Boolean formulas are rebuilt as BooleanFormula with the
                                    ' stored Default; other formula properties become a
                                    ' BaseFormula typed to the property.
                                    GetType(AreaBase).GetProperty(Prop.Name).SetValue(InsightArea, New BooleanFormula(InsightArea, PropertyName, Value, Formula), Nothing)
                                Else
                                    GetType(AreaBase).GetProperty(Prop.Name).SetValue(InsightArea, New BaseFormula(InsightArea, PropertyName, Prop.PropertyType, Value, Formula), Nothing)
                                End If

                            End If
                            ' Once the property name matches, the formula counts as handled even
                            ' if the property is not a formula type, so no later stage claims it.
                            LocalFieldDefinitionFormula = True
                            Exit For
                        End If
                    Next
                End If
            End If
        End If

        'Now check for the Subarea case
        If Not LocalFieldDefinitionFormula Then
            ' Sub-area stage, reached only when no area took the formula; FindSubArea finds the
            ' sub-area by name.
            If ReportElementType = "" Or ReportElementType = "Tortenix.Insight.SubArea" Or ReportElementType = GetType(SubArea).ToString Then
                'the formula is on a sub area, so find the sub area and then find the property
                Dim InsightSubArea = InsightFunctions.FindSubArea(InsightReportDesign, AreaName)
                If InsightSubArea IsNot Nothing Then
                    Dim SubAreaProperties As System.Reflection.PropertyInfo() = GetType(SubArea).GetProperties
                    For PropertyCount = 0 To SubAreaProperties.Length - 1
                        Dim Prop = SubAreaProperties(PropertyCount)
                        If PropertyName = Prop.Name Then
                            Dim type = Prop.PropertyType
                            If Prop.PropertyType.BaseType Is GetType(BaseFormula) Then
                                If Prop.PropertyType Is GetType(BooleanFormula) Then
                                    GetType(SubArea).GetProperty(Prop.Name).SetValue(InsightSubArea, New BooleanFormula(InsightSubArea, PropertyName, Value, Formula), Nothing)
                                Else
                                    GetType(SubArea).GetProperty(Prop.Name).SetValue(InsightSubArea, New BaseFormula(InsightSubArea, PropertyName, Prop.PropertyType, Value, Formula), Nothing)
                                End If

                            End If
                            LocalFieldDefinitionFormula = True
                            Exit For
                        End If
                    Next
                End If
            End If
        End If

        'Now check for a report element
        If Not LocalFieldDefinitionFormula Then
            ' Last stage, with no type filter: any formula not handled above is matched against
            ' display objects by name.
            Dim InsightDisplayObject As DisplayObject = InsightFunctions.FindDisplayObject(InsightReportDesign, AreaName)

            ' Properties come from the DisplayObject class, matching
            ' SerialiseDisplayObjectsFormula.
            Dim DisplayObjectProperties As System.Reflection.PropertyInfo() = GetType(DisplayObject).GetProperties
            For PropertyCount = 0 To DisplayObjectProperties.Length - 1
                Dim Prop = DisplayObjectProperties(PropertyCount)
                If PropertyName = Prop.Name Then
                    Dim type = Prop.PropertyType
                    If Prop.PropertyType.BaseType Is GetType(BaseFormula) Then
                        'Check if it is a decendant of BooleanFormula
                        If Prop.PropertyType Is GetType(BooleanFormula) Then
                            ' BooleanFormula and PropertyFormula properties get their own formula
                            ' classes; any other formula type becomes a BaseFormula typed to the
                            ' property.
                            GetType(DisplayObject).GetProperty(Prop.Name).SetValue(InsightDisplayObject, New BooleanFormula(InsightDisplayObject, PropertyName, Value, Formula), Nothing)
                        ElseIf Prop.PropertyType Is GetType(PropertyFormula) Then
                            GetType(DisplayObject).GetProperty(Prop.Name).SetValue(InsightDisplayObject, New PropertyFormula(InsightDisplayObject, PropertyName, Value, Formula), Nothing)
                        Else
                            GetType(DisplayObject).GetProperty(Prop.Name).SetValue(InsightDisplayObject, New BaseFormula(InsightDisplayObject, PropertyName, Prop.PropertyType, Value, Formula), Nothing)
                        End If
                    End If
                    Exit For
                End If
            Next

        End If


        Reader.MoveToElement()
    End Sub

    ''' <summary>
    ''' Adds one sort column to the design's OrderBy list, splitting the stored name at the first
    ''' dot.
    ''' </summary>
    Private Sub ReadOrderByAttributes(Reader As Xml.XmlReader, InsightReportDesign As InsightReportBase)
        Do While Reader.MoveToNextAttribute
            Select Case Reader.Name.ToLower
                Case "datacolumn"
                    'DataColumn include the name.datacolumn, so this needs to be split.
                    Dim DataNameLocation As Integer = Reader.Value.IndexOf(".")
                    ' "Orders.Total" gives table "Orders" and column "Total"; "Total" gives an
                    ' empty table name; "Schema.Orders.Total" gives table "Schema" and column
                    ' "Orders.Total".
                    If DataNameLocation >= 0 Then
                        InsightReportDesign.OrderBy.Add(New TableColumnPair(Reader.Value.Substring(0, DataNameLocation), Reader.Value.Substring(DataNameLocation + 1)))
                    Else
                        InsightReportDesign.OrderBy.Add(New TableColumnPair("", Reader.Value))
                    End If
            End Select
        Loop
        Reader.MoveToElement()
    End Sub

End Class
