' Turns the rows of a DataSet into pages of text labels laid out in a grid, and stores the label
' layout as XML. GenerateLabels filters and sorts the first table into a DataView and hands it to
' ProcessDataRecords. ProcessDataRecords places one label per row across and down each page and
' builds its text from the design's Lines, with ResolveField mapping each field to a column
' ordinal through SQLSchemaInfo. It raises Progress for each label and DocumentGenerated once at
' the end. SaveDesign and SerialiseDesign write the same Label XML to a file, the clipboard or a
' byte array, and the two OpenDesign overloads read it back into a fresh LabelDesign.
#Region "Label Document Definition"
Partial Public Class LabelDocument
	Inherits TortenixDocumentBase
	Implements ITortenixDocument

	''' <summary>
	''' Schema rows that ResolveField reads by their BaseTableName, ColumnName, IsAliased and
	''' ColumnOrdinal values; the ordinal it yields is used directly as an index into each data row,
	''' so the schema must describe the data rows' columns in the same order.
	''' </summary>
	Private m_SQLSchemaInfo As DataTable
	Public Property SQLSchemaInfo() As DataTable
		Get
			Return m_SQLSchemaInfo
		End Get
		Set(ByVal value As DataTable)
			m_SQLSchemaInfo = value
		End Set
	End Property

	''' <summary>
	''' Each OpenDesign call replaces this whole object, so a reference taken before a load keeps
	''' pointing at the old design.
	''' </summary>
	Private m_LabelDesign As LabelDesign = Nothing
	Public Property LabelDesign() As LabelDesign
		Get
			Return m_LabelDesign
		End Get
		Set(ByVal value As LabelDesign)
			m_LabelDesign = value
		End Set
	End Property

	''' <summary>
	''' Raised once per run, with the rendered InsightRenderDocument itself as sender rather than
	''' this object, and with a GenerateReport_EventArgs that wraps it.
	''' </summary>
	Public Event DocumentGenerated(ByVal Sender As Object, ByVal e As EventArgs)
	Public Event Progress(ByVal sender As Object, ByVal e As ProgressReport_EventArgs)

	Public Enum enumLabelDefinitionSource
		NewDefinition
		DocumentDefinition
		FileDefinition
	End Enum

	Public ReadOnly Property TortenixDocumentType As ITortenixDocument.TortenixDocumentTypeEnum Implements ITortenixDocument.TortenixDocumentType
		Get
			Return ITortenixDocument.TortenixDocumentTypeEnum.Label
		End Get
	End Property

	Private m_DocumentName As String
	Public Property DocumentName() As String Implements ITortenixDocument.DocumentName
		Get
			' A name of Nothing also compares equal to "", so an unset name is filled once from
			' the file part of DesignFileName and then cached; a path ending in Shop.xml gives
			' Shop.xml.
			If m_DocumentName = "" Then
				Dim lFileInfo As New System.IO.FileInfo(Me.DesignFileName)
				m_DocumentName = lFileInfo.Name
			End If
			Return m_DocumentName
		End Get
		Set(ByVal value As String)
			m_DocumentName = value
		End Set
	End Property

	Public Property LabelDefinitionSource As enumLabelDefinitionSource

	Public Sub New()
		m_LabelDesign = New LabelDesign()
	End Sub

	''' <summary>
	''' Only the connection and query are set here; every layout value keeps whatever LabelDesign
	''' starts with.
	''' </summary>
	Public Sub New(Connection As Tortenix.Connector.Connection, SQL As String)
		m_LabelDesign = New LabelDesign()
		m_LabelDesign.Connection = Connection
		m_LabelDesign.SQL = SQL
	End Sub

	''' <summary>
	''' Only a DataSet is rendered, and only its first table; any other source produces no document
	''' and no events, yet True is still returned. Filter and Sort use DataView syntax, and only
	''' current rows are taken. The schema is stored on the instance because ResolveField reads it
	''' from there.
	''' </summary>
	Public Function GenerateLabels(DataSource As Object, Filter As String, Sort As String, SQLSchemaInfo As System.Data.DataTable) As Boolean
		Dim lDataView As Object = Nothing

		Me.DataSource = DataSource
		Me.SQLSchemaInfo = SQLSchemaInfo

		If TypeOf (Me.DataSource) Is DataSet Then
			lDataView = New DataView(CType(Me.DataSource, DataSet).Tables(0), Filter, Sort, DataViewRowState.CurrentRows)
			ProcessDataRecords(lDataView)
		End If

		Return True

	End Function

	''' <summary>
	''' Walks the records in order, moving a column and row cursor across each page and opening a
	''' new page when the cursor runs past the bottom; each record becomes one InsightRenderLabel on
	''' the current page.
	''' </summary>
	Private Function ProcessDataRecords(Data As Object) As Boolean
		Dim lResult As Boolean

		Dim lDocument As New Tortenix.Insight.InsightRenderDocument()
		Dim lPage As Tortenix.Insight.InsightRenderPage = Nothing

		Dim lPageWidth As Integer = 0
		Dim lPageHeight As Integer = 0

		' "Custom" takes a fixed page size instead of a lookup; any other name must be a key of
		' PageSizeDefinitions.
		If Me.LabelDesign.PageSize = "Custom" Then
			lPageWidth = 793 '7.92"
			lPageHeight = 1122 '11.64"
		Else
			With PageSizes.PageSizeDefinitions(Me.LabelDesign.PageSize)
				lPageWidth = .PageWidth
				lPageHeight = .PageHeight
			End With
		End If

		' Integer division drops any partial label: a 793-wide page with a page left margin of 20
		' and a pitch of 250 holds 773 \ 250 = 3 labels per row. A pitch of zero throws
		' DivideByZeroException.
		Dim lLabelsPerRow As Integer = (lPageWidth - Me.LabelDesign.PageLeftMargin) \ Me.LabelDesign.HorizontalPitch
		Dim lLabelsPerColumn As Integer = (lPageHeight - Me.LabelDesign.PageTopMargin) \ Me.LabelDesign.VirticalPitch

		Dim lLabelCount As Integer = 0

		' The column starts one short because it is advanced before each label is placed, so the
		' first label lands at FirstLabelColumn; with FirstLabelRow this lets printing start
		' part-way down a sheet.
		Dim lLabelColumn As Integer = Me.LabelDesign.FirstLabelColumn - 1
		Dim lLabelRow As Integer = Me.LabelDesign.FirstLabelRow

		For Each lItem As Object In Data

			Dim lDataRow As DataRow
			If TypeOf lItem Is DataRow Then
				lDataRow = CType(lItem, DataRow)
			Else
				' Rows taken from a DataView arrive as DataRowView, and its Row property is read
				' late-bound to reach the underlying DataRow.
				lDataRow = lItem.row
			End If

			lLabelCount += 1

			' When the column passes the last label in the row, it wraps to column 1 and the row
			' moves down.
			lLabelColumn += 1
			If lLabelColumn > lLabelsPerRow Then
				lLabelColumn = 1
				lLabelRow += 1
			End If

			' A page opens for the first label and whenever the row runs past the page. With 3
			' labels per row, 2 per column and FirstLabelColumn 2, labels go to row 1 columns 2
			' and 3, then row 2 columns 1 to 3, and the sixth wraps to row 3, which opens page two
			' at row 1, column 1.
			If lLabelRow > lLabelsPerColumn Or lLabelCount = 1 Then
				'Last Page Filled
				lPage = New Tortenix.Insight.InsightRenderPage()
				lDocument.Pages.Add(lPage)
				lPage.Width = CShort(lPageWidth)
				lPage.Height = CShort(lPageHeight)

				' The position is reset only for pages after the first, so FirstLabelRow and
				' FirstLabelColumn affect the first page alone.
				If lLabelCount > 1 Then
					lLabelRow = 1
					lLabelColumn = 1
				End If

			End If


			Dim lLineIDX As Int16 = 0
			Dim lString As New System.Text.StringBuilder()
			' Each design line becomes one text line of the label; a line whose parts all come out
			' empty is dropped, so no blank lines appear.
			For Each lLine As List(Of Tortenix.CoreV4.TableColumnPair) In Me.LabelDesign.Lines
				If lLine.Count <> 0 Then
					Dim lLineString As New System.Text.StringBuilder()
					For Each lTableColumnPair As Tortenix.CoreV4.TableColumnPair In lLine
						' A column name that starts with a quote is literal text, and Mid drops
						' its first and last characters, so 'Attn:' becomes Attn:. Literals are
						' appended with no separating space, unlike fields.
						If Mid(lTableColumnPair.ColumnName, 1, 1) = "'" Then
							lLineString.Append(Mid(lTableColumnPair.ColumnName, 2, lTableColumnPair.ColumnName.Length - 2))
						Else
							Dim lFieldIDX As Integer = ResolveField(lTableColumnPair)
							' A field adds text only when it resolves to an ordinal and its value
							' is neither DBNull nor blank after trimming. A space goes before it
							' when the line already has text, so fields holding A and B give "A
							' B".
							If lFieldIDX >= 0 AndAlso IsDBNull(lDataRow(lFieldIDX)) = False AndAlso CStr(lDataRow(lFieldIDX)).Trim.Length <> 0 Then
								If lLineString.Length <> 0 Then
									lLineString.Append(" ")
								End If
								lLineString.Append(lDataRow(lFieldIDX))
							End If
						End If
					Next

					If lLineString.Length <> 0 Then
						' The newline goes between lines only, never after the last one.
						If lString.Length <> 0 Then lString.AppendLine()
						lString.Append(lLineString.ToString())
					End If

				End If
			Next

			Dim lLabel As New InsightRenderLabel()
			lLabel.FontFamilyName = Me.LabelDesign.FontFamilyName
			lLabel.Opacity = 1
			lLabel.FontSize = Me.LabelDesign.FontSize
			lLabel.FontStyle = Me.LabelDesign.FontStyle
			lLabel.Fontweight = Me.LabelDesign.FontWeight
			' The box is 5 percent larger than the pitch, so a pitch of 200 gives a 210-unit box
			' and neighbouring labels overlap by 10.
			lLabel.Width = CShort(Me.LabelDesign.HorizontalPitch * 1.05)
			lLabel.Height = CShort(Me.LabelDesign.VirticalPitch * 1.05)
			lLabel.TextHAlignment = System.Windows.TextAlignment.Left
			lLabel.TextVAlignment = System.Windows.VerticalAlignment.Center
			lLabel.Text = lString.ToString
			lLabel.Background = Me.LabelDesign.Background
			lLabel.Foreground = Me.LabelDesign.Foreground
			' Rows step by the pitch itself, not by the label height, which is 1.05 times the
			' pitch. With a pitch of 100, row 3 starts at 200 plus both top
			' margins, less 20.
			lLabel.Top = CShort((lLabelRow - 1) * Me.LabelDesign.VirticalPitch + Me.LabelDesign.TopMargin + Me.LabelDesign.PageTopMargin - 20)
			' Columns step by the pitch in the same way; CShort throws OverflowException
			' if a position passes 32767.
			lLabel.Left = CShort((lLabelColumn - 1) * Me.LabelDesign.HorizontalPitch + Me.LabelDesign.LeftMargin + Me.LabelDesign.PageLeftMargin - 20)
			lPage.Children.Add(lLabel)

			' The percentage is taken before the current label is counted, so four records report
			' 0, 25, 50 and 75, and the loop never reports 100. With no records the loop body
			' never runs, so no progress is raised.
			RaiseEvent Progress(Me, New ProgressReport_EventArgs(1, CInt(((lLabelCount - 1) / Data.Count) * 100)))

		Next
		Dim lDocumentData As New AnalysisDocumentData(lDocument)

		' This fires even when no records were processed, and the document then has no pages.
		RaiseEvent DocumentGenerated(lDocument, New GenerateReport_EventArgs(lDocumentData))

	End Function

	''' <summary>
	''' Returns the ColumnOrdinal of the first schema row that matches the field, or -1 when none
	''' does; every name comparison ignores case.
	''' </summary>
	Private Function ResolveField(Field As Tortenix.CoreV4.TableColumnPair) As Integer

		Dim lResult As Integer = -1

		For lIDX As Integer = 0 To SQLSchemaInfo.Rows.Count - 1
			Dim lRow As DataRow = SQLSchemaInfo.Rows(lIDX)
			' A row with no base table, such as a computed expression, matches only a field that
			' names no table.
			If lRow("BaseTableName") Is DBNull.Value Then
				If Field.TableName.ToLower = "" And CStr(lRow("ColumnName")).ToLower = Field.ColumnName.ToLower Then
					lResult = CInt(lRow("ColumnOrdinal"))
					Exit For
				End If
			Else
				' Aliased columns match on the column name alone, whatever table the field names.
				If lRow("IsAliased") = True Then
					If CStr(lRow("ColumnName")).ToLower = Field.ColumnName.ToLower Then
						lResult = CInt(lRow("ColumnOrdinal"))
						Exit For
					End If
				Else
					' Ordinary columns need both the table and the column to match, so a field
					' saved without a table name never matches here.
					If CStr(lRow("BaseTableName")).ToLower = Field.TableName.ToLower And CStr(lRow("ColumnName")).ToLower = Field.ColumnName.ToLower Then
						lResult = CInt(lRow("ColumnOrdinal"))
						Exit For
					End If
				End If
			End If
		Next

		Return lResult

	End Function

	''' <summary>
	''' An empty FileName writes the XML into a string and puts it on the clipboard instead of a
	''' file. Any exception is shown in a message box and not rethrown, so the caller gets no sign
	''' of whether the save worked.
	''' </summary>
	Public Sub SaveDesign(FileName As String)

		Try

			Dim lStringWriter As System.IO.StringWriter = Nothing

			Dim lXmlOutputFormat As New System.Xml.XmlWriterSettings
			lXmlOutputFormat.Indent = True
			lXmlOutputFormat.IndentChars = "    "

			Dim lXmlWriter As System.Xml.XmlWriter
			If FileName = "" Then
				lStringWriter = New System.IO.StringWriter()
				lXmlWriter = System.Xml.XmlWriter.Create(lStringWriter, lXmlOutputFormat)
			Else
				lXmlWriter = System.Xml.XmlWriter.Create(FileName, lXmlOutputFormat)
			End If

			Using lXmlWriter

				' These attribute names must match the lower-cased names that OpenDesign looks
				' for, including the spelling VirticalPitch; renaming one side alone loses that
				' value on load.
				lXmlWriter.WriteStartElement("Label")
				lXmlWriter.WriteAttributeString("Name", Me.DocumentName)

				lXmlWriter.WriteAttributeString("StyleName", Me.LabelDesign.StyleName)
				lXmlWriter.WriteAttributeString("PageSize", Me.LabelDesign.PageSize)
				lXmlWriter.WriteAttributeString("PageLeftMargin", CStr(Me.LabelDesign.PageLeftMargin))
				lXmlWriter.WriteAttributeString("PageTopMargin", CStr(Me.LabelDesign.PageTopMargin))
				lXmlWriter.WriteAttributeString("LeftMargin", CStr(Me.LabelDesign.LeftMargin))
				lXmlWriter.WriteAttributeString("TopMargin", CStr(Me.LabelDesign.TopMargin))
				lXmlWriter.WriteAttributeString("HorizontalPitch", CStr(Me.LabelDesign.HorizontalPitch))
				lXmlWriter.WriteAttributeString("VirticalPitch", CStr(Me.LabelDesign.VirticalPitch))

				' OpenDesign rebuilds these brushes with ColorConverter, so the text written here
				' must be a colour string it accepts.
				lXmlWriter.WriteAttributeString("Background", Me.LabelDesign.Background.ToString)
				lXmlWriter.WriteAttributeString("Foreground", Me.LabelDesign.Foreground.ToString)

				lXmlWriter.WriteAttributeString("FontFamilyName", Me.LabelDesign.FontFamilyName)
				' OpenDesign reads this back with CByte, so a size outside 0 to 255 makes the
				' whole load fail.
				lXmlWriter.WriteAttributeString("FontSize", Me.LabelDesign.FontSize)

				lXmlWriter.WriteAttributeString("FirstLabelRow", CStr(Me.LabelDesign.FirstLabelRow))
				lXmlWriter.WriteAttributeString("FirstLabelColumn", CStr(Me.LabelDesign.FirstLabelColumn))

				' On load, FontStyle keeps its default unless the text is Normal, Italic or
				' Oblique, and any FontWeight other than Bold comes back as Normal.
				lXmlWriter.WriteAttributeString("FontStyle", Me.LabelDesign.FontStyle.ToString)
				lXmlWriter.WriteAttributeString("FontWeight", Me.LabelDesign.FontWeight.ToString)

				lXmlWriter.WriteAttributeString("PredefinedNameAddress", Me.LabelDesign.PredefinedNameAddress.ToString)

				' When this element is absent, OpenDesign leaves SQL untouched.
				If Me.LabelDesign.SQL <> "" Then
					lXmlWriter.WriteStartElement("SQL")
					lXmlWriter.WriteAttributeString("Text", Me.LabelDesign.SQL)
					lXmlWriter.WriteEndElement()
				End If

				' OpenDesign rebuilds the connection only from an element named connection,
				' handing it the reader.
				If Not Me.LabelDesign.Connection Is Nothing Then Me.LabelDesign.Connection.WriteConnection(lXmlWriter)

				For Each lLine As List(Of Tortenix.CoreV4.TableColumnPair) In Me.LabelDesign.Lines
					lXmlWriter.WriteStartElement("Line")
					For Each lTableColumnPair As Tortenix.CoreV4.TableColumnPair In lLine
						lXmlWriter.WriteStartElement("Field")
						' Pairs with a table are written as table.column, and OpenDesign splits at
						' the first dot, so a column name that itself contains a dot reads back as
						' a different table and column.
						If lTableColumnPair.TableName <> "" Then
							lXmlWriter.WriteAttributeString("DataColumn", lTableColumnPair.TableName & "." & lTableColumnPair.ColumnName)
						Else
							lXmlWriter.WriteAttributeString("DataColumn", lTableColumnPair.ColumnName)
						End If
						lXmlWriter.WriteEndElement()
					Next
					lXmlWriter.WriteEndElement()
				Next

				' OrderBy is written even when it is empty.
				lXmlWriter.WriteStartElement("OrderBy")
				For Each lTableColumnPair As Tortenix.CoreV4.TableColumnPair In Me.LabelDesign.OrderBy
					lXmlWriter.WriteStartElement("Field")
					If lTableColumnPair.TableName <> "" Then
						lXmlWriter.WriteAttributeString("DataColumn", lTableColumnPair.TableName & "." & lTableColumnPair.ColumnName)
					Else
						lXmlWriter.WriteAttributeString("DataColumn", lTableColumnPair.ColumnName)
					End If
					lXmlWriter.WriteEndElement()
				Next
				lXmlWriter.WriteEndElement()

				lXmlWriter.WriteEndElement()

				lXmlWriter.Flush()
				lXmlWriter.Close()

				' The clipboard is filled only after Close, so the string holds the finished
				' document.
				If FileName = "" Then System.Windows.Clipboard.SetDataObject(lStringWriter.ToString)

			End Using

		Catch lEx As System.Exception
			System.Windows.MessageBox.Show("Error Writing XML - " & lEx.Message)
		End Try

	End Sub


  ''' <summary>
  ''' Writes the same XML as SaveDesign into memory and returns its bytes; the two must change
  ''' together so that designs loaded from either source match. On any exception a message box is
  ''' shown and Nothing is returned.
  ''' </summary>
  Public Function SerialiseDesign() As Byte()

    Try

      Dim lStringWriter As System.IO.StringWriter = Nothing

      Dim lXmlOutputFormat As New System.Xml.XmlWriterSettings
      lXmlOutputFormat.Indent = True
      lXmlOutputFormat.IndentChars = "    "

      Dim lMemoryStream As New System.IO.MemoryStream
      Dim lXmlWriter As System.Xml.XmlWriter

      lXmlWriter = System.Xml.XmlWriter.Create(lMemoryStream, lXmlOutputFormat)

      Using lXmlWriter

        lXmlWriter.WriteStartElement("Label")
        lXmlWriter.WriteAttributeString("Name", Me.DocumentName)

        lXmlWriter.WriteAttributeString("StyleName", Me.LabelDesign.StyleName)
        lXmlWriter.WriteAttributeString("PageSize", Me.LabelDesign.PageSize)
        lXmlWriter.WriteAttributeString("PageLeftMargin", CStr(Me.LabelDesign.PageLeftMargin))
        lXmlWriter.WriteAttributeString("PageTopMargin", CStr(Me.LabelDesign.PageTopMargin))
        lXmlWriter.WriteAttributeString("LeftMargin", CStr(Me.LabelDesign.LeftMargin))
        lXmlWriter.WriteAttributeString("TopMargin", CStr(Me.LabelDesign.TopMargin))
        lXmlWriter.WriteAttributeString("HorizontalPitch", CStr(Me.LabelDesign.HorizontalPitch))
        lXmlWriter.WriteAttributeString("VirticalPitch", CStr(Me.LabelDesign.VirticalPitch))

        lXmlWriter.WriteAttributeString("Background", Me.LabelDesign.Background.ToString)
        lXmlWriter.WriteAttributeString("Foreground", Me.LabelDesign.Foreground.ToString)

        lXmlWriter.WriteAttributeString("FontFamilyName", Me.LabelDesign.FontFamilyName)
        lXmlWriter.WriteAttributeString("FontSize", Me.LabelDesign.FontSize)

        lXmlWriter.WriteAttributeString("FirstLabelRow", CStr(Me.LabelDesign.FirstLabelRow))
        lXmlWriter.WriteAttributeString("FirstLabelColumn", CStr(Me.LabelDesign.FirstLabelColumn))

        lXmlWriter.WriteAttributeString("FontStyle", Me.LabelDesign.FontStyle.ToString)
        lXmlWriter.WriteAttributeString("FontWeight", Me.LabelDesign.FontWeight.ToString)

        lXmlWriter.WriteAttributeString("PredefinedNameAddress", Me.LabelDesign.PredefinedNameAddress.ToString)

        If Me.LabelDesign.SQL <> "" Then
          lXmlWriter.WriteStartElement("SQL")
          lXmlWriter.WriteAttributeString("Text", Me.LabelDesign.SQL)
          lXmlWriter.WriteEndElement()
        End If

        If Not Me.LabelDesign.Connection Is Nothing Then Me.LabelDesign.Connection.WriteConnection(lXmlWriter)

        For Each lLine As List(Of Tortenix.CoreV4.TableColumnPair) In Me.LabelDesign.Lines
          lXmlWriter.WriteStartElement("Line")
          For Each lTableColumnPair As Tortenix.CoreV4.TableColumnPair In lLine
            lXmlWriter.WriteStartElement("Field")
            If lTableColumnPair.TableName <> "" Then
              lXmlWriter.WriteAttributeString("DataColumn", lTableColumnPair.TableName & "." & lTableColumnPair.ColumnName)
            Else
              lXmlWriter.WriteAttributeString("DataColumn", lTableColumnPair.ColumnName)
            End If
            lXmlWriter.WriteEndElement()
          Next
          lXmlWriter.WriteEndElement()
        Next

        lXmlWriter.WriteStartElement("OrderBy")
        For Each lTableColumnPair As Tortenix.CoreV4.TableColumnPair In Me.LabelDesign.OrderBy
          lXmlWriter.WriteStartElement("Field")
          If lTableColumnPair.TableName <> "" Then
            lXmlWriter.WriteAttributeString("DataColumn", lTableColumnPair.TableName & "." & lTableColumnPair.ColumnName)
          Else
            lXmlWriter.WriteAttributeString("DataColumn", lTableColumnPair.ColumnName)
          End If
          lXmlWriter.WriteEndElement()
        Next
        lXmlWriter.WriteEndElement()

        lXmlWriter.WriteEndElement()

        lXmlWriter.Flush()
        lXmlWriter.Close()

        ' The bytes are taken after Close so every buffered write is in the array;
        ' MemoryStream.ToArray still works on a closed stream.
        Return lMemoryStream.ToArray

      End Using

    Catch lEx As System.Exception
      System.Windows.MessageBox.Show("Error Writing XML - " & lEx.Message)
      Return Nothing
    End Try

  End Function

  ''' <summary>
  ''' The current design is thrown away before reading, so a failed load leaves a fresh or
  ''' half-filled LabelDesign, with DesignFileName already pointing at the file.
  ''' </summary>
  Public Sub OpenDesign(FileName As String)

		m_LabelDesign = New LabelDesign

		Try

			Me.DesignFileName = FileName

			Dim lXmlReaderSettings As New System.Xml.XmlReaderSettings()
			' Fragment conformance, with whitespace and comments skipped, lets MoveToContent land
			' straight on the root element.
			lXmlReaderSettings.ConformanceLevel = System.Xml.ConformanceLevel.Fragment
			lXmlReaderSettings.IgnoreWhitespace = True
			lXmlReaderSettings.IgnoreComments = True

			Using lXmlReader As Xml.XmlReader = Xml.XmlReader.Create(FileName, lXmlReaderSettings)

				lXmlReader.MoveToContent()
				' The root is matched without regard to case; its attributes may come in any
				' order, and unknown ones are ignored.
				If lXmlReader.Name.ToLower = "label" Then

					'Load the attributes of the paper 
					While lXmlReader.MoveToNextAttribute()
						Select Case lXmlReader.Name.ToLower
							Case "name"
								Me.DocumentName = lXmlReader.Value

							Case "stylename"
								Me.LabelDesign.StyleName = lXmlReader.Value

							Case "pagesize"
								Me.LabelDesign.PageSize = lXmlReader.Value

							Case "pageleftmargin"
								Me.LabelDesign.PageLeftMargin = CShort(lXmlReader.Value)

							Case "pagetopmargin"
								Me.LabelDesign.PageTopMargin = CShort(lXmlReader.Value)

							Case "leftmargin"
								Me.LabelDesign.LeftMargin = CShort(lXmlReader.Value)

							Case "topmargin"
								Me.LabelDesign.TopMargin = CShort(lXmlReader.Value)

							Case "horizontalpitch"
								Me.LabelDesign.HorizontalPitch = CShort(lXmlReader.Value)

							Case "virticalpitch"
								Me.LabelDesign.VirticalPitch = CShort(lXmlReader.Value)

							Case "background"
								Me.LabelDesign.Background = New System.Windows.Media.SolidColorBrush(CType(System.Windows.Media.ColorConverter.ConvertFromString(lXmlReader.Value), System.Windows.Media.Color))

							Case "foreground"
								Me.LabelDesign.Foreground = New System.Windows.Media.SolidColorBrush(CType(System.Windows.Media.ColorConverter.ConvertFromString(lXmlReader.Value), System.Windows.Media.Color))

							Case "fontfamilyname"
								Me.LabelDesign.FontFamilyName = lXmlReader.Value

							Case "fontsize"
								Me.LabelDesign.FontSize = CByte(lXmlReader.Value)

							Case "firstlabelrow"
								Me.LabelDesign.FirstLabelRow = CShort(lXmlReader.Value)

							Case "firstlabelcolumn"
								Me.LabelDesign.FirstLabelColumn = CShort(lXmlReader.Value)

							Case "fontstyle"
								Select Case lXmlReader.Value.ToLower
									Case "normal"
										Me.LabelDesign.FontStyle = System.Windows.FontStyles.Normal
									Case "italic"
										Me.LabelDesign.FontStyle = System.Windows.FontStyles.Italic
									Case "oblique"
										Me.LabelDesign.FontStyle = System.Windows.FontStyles.Oblique
								End Select


							Case "fontweight"
								Select Case lXmlReader.Value.ToLower
									Case "bold"
										Me.LabelDesign.FontWeight = System.Windows.FontWeights.Bold
									Case Else
										Me.LabelDesign.FontWeight = System.Windows.FontWeights.Normal
								End Select

							Case "predefinednameaddress"
								Me.LabelDesign.PredefinedNameAddress = CBool(lXmlReader.Value)
						End Select
					End While

					' The reader has to step back from its last attribute to the element before
					' Read, so that reading goes on into the child elements.
					lXmlReader.MoveToElement() 'Move the reader back to the element node.

					' lLine is the list that later Field elements add to: each Line starts a new
					' list in Lines, and OrderBy replaces OrderBy with a new one. A Field that
					' comes before either has no list, and the load fails.
					Dim lLine As List(Of Tortenix.CoreV4.TableColumnPair) = Nothing

					Do While lXmlReader.Read()
						If lXmlReader.IsStartElement Then
							Select Case lXmlReader.Name.ToLower
								Case "line"
									lLine = New List(Of Tortenix.CoreV4.TableColumnPair)
									Me.LabelDesign.Lines.Add(lLine)
								Case "orderby"
									lLine = New List(Of Tortenix.CoreV4.TableColumnPair)
									Me.LabelDesign.OrderBy = lLine
								Case "field"
									While lXmlReader.MoveToNextAttribute()
										Select Case lXmlReader.Name.ToLower
											Case "datacolumn"
												' The value is split at the first dot: Orders.City
												' gives table Orders and column City, A.B.C gives
												' table A and column B.C, and a value with no dot
												' gets an empty table name.
												Dim lIDX As Integer = lXmlReader.Value.IndexOf(".")
												If lIDX >= 0 Then
													lLine.Add(New Tortenix.CoreV4.TableColumnPair(Mid(lXmlReader.Value, 1, lIDX), Mid(lXmlReader.Value, lIDX + 2)))
												Else
													lLine.Add(New Tortenix.CoreV4.TableColumnPair("", lXmlReader.Value))
												End If

										End Select
									End While
									lXmlReader.MoveToElement() 'Move the reader back to the element node.
								Case "connection"
									' The Connection constructor receives the reader while it is
									' positioned on this element.
									Me.LabelDesign.Connection = New Tortenix.Connector.Connection(lXmlReader)

								Case "sql"
									While lXmlReader.MoveToNextAttribute()
										Select Case lXmlReader.Name.ToLower
											Case "text"
												Me.LabelDesign.SQL = lXmlReader.Value
										End Select
									End While
									lXmlReader.MoveToElement() 'Move the reader back to the element node.

							End Select

						End If

					Loop

				Else
					Throw New System.Exception("The file does not contain a label definition")
				End If

			End Using
		Catch lEx As System.Exception
			' Every failure, whether the missing label root above or a bad number or colour, is
			' reported with this one message.
			Throw New System.Exception("The file does not contain a valid label definition")
		End Try


	End Sub

  ''' <summary>
  ''' Parses the same XML as the file overload but from a stream, with DesignFileName cleared
  ''' because no file stands behind it.
  ''' </summary>
  Public Sub OpenDesign(DefinitionStream As System.IO.Stream)

    m_LabelDesign = New LabelDesign

    Try

      Me.DesignFileName = ""

      Dim lXmlReaderSettings As New System.Xml.XmlReaderSettings()
      lXmlReaderSettings.ConformanceLevel = System.Xml.ConformanceLevel.Fragment
      lXmlReaderSettings.IgnoreWhitespace = True
      lXmlReaderSettings.IgnoreComments = True

      DefinitionStream.Position = 0 'A safety measure - Overwritten by IO from the
                                    'property editor.

      Dim lXmlReader As Xml.XmlReader = Xml.XmlReader.Create(DefinitionStream, lXmlReaderSettings)

      lXmlReader.MoveToContent()
      If lXmlReader.Name.ToLower = "label" Then

        'Load the attributes of the paper 
        While lXmlReader.MoveToNextAttribute()
          Select Case lXmlReader.Name.ToLower
            Case "name"
              Me.DocumentName = lXmlReader.Value

            Case "stylename"
              Me.LabelDesign.StyleName = lXmlReader.Value

            Case "pagesize"
              Me.LabelDesign.PageSize = lXmlReader.Value

            Case "pageleftmargin"
              Me.LabelDesign.PageLeftMargin = CShort(lXmlReader.Value)

            Case "pagetopmargin"
              Me.LabelDesign.PageTopMargin = CShort(lXmlReader.Value)

            Case "leftmargin"
              Me.LabelDesign.LeftMargin = CShort(lXmlReader.Value)

            Case "topmargin"
              Me.LabelDesign.TopMargin = CShort(lXmlReader.Value)

            Case "horizontalpitch"
              Me.LabelDesign.HorizontalPitch = CShort(lXmlReader.Value)

            Case "virticalpitch"
              Me.LabelDesign.VirticalPitch = CShort(lXmlReader.Value)

            Case "background"
              Me.LabelDesign.Background = New System.Windows.Media.SolidColorBrush(CType(System.Windows.Media.ColorConverter.ConvertFromString(lXmlReader.Value), System.Windows.Media.Color))

            Case "foreground"
              Me.LabelDesign.Foreground = New System.Windows.Media.SolidColorBrush(CType(System.Windows.Media.ColorConverter.ConvertFromString(lXmlReader.Value), System.Windows.Media.Color))

            Case "fontfamilyname"
              Me.LabelDesign.FontFamilyName = lXmlReader.Value

            Case "fontsize"
              Me.LabelDesign.FontSize = CByte(lXmlReader.Value)

            Case "firstlabelrow"
              Me.LabelDesign.FirstLabelRow = CShort(lXmlReader.Value)

            Case "firstlabelcolumn"
              Me.LabelDesign.FirstLabelColumn = CShort(lXmlReader.Value)

            Case "fontstyle"
              Select Case lXmlReader.Value.ToLower
                Case "normal"
                  Me.LabelDesign.FontStyle = System.Windows.FontStyles.Normal
                Case "italic"
                  Me.LabelDesign.FontStyle = System.Windows.FontStyles.Italic
                Case "oblique"
                  Me.LabelDesign.FontStyle = System.Windows.FontStyles.Oblique
              End Select


            Case "fontweight"
              Select Case lXmlReader.Value.ToLower
                Case "bold"
                  Me.LabelDesign.FontWeight = System.Windows.FontWeights.Bold
                Case Else
                  Me.LabelDesign.FontWeight = System.Windows.FontWeights.Normal
              End Select

            Case "predefinednameaddress"
              Me.LabelDesign.PredefinedNameAddress = CBool(lXmlReader.Value)
          End Select
        End While

        lXmlReader.MoveToElement() 'Move the reader back to the element node.

        Dim lLine As List(Of Tortenix.CoreV4.TableColumnPair) = Nothing

        Do While lXmlReader.Read()
          If lXmlReader.IsStartElement Then
            Select Case lXmlReader.Name.ToLower
              Case "line"
                lLine = New List(Of Tortenix.CoreV4.TableColumnPair)
                Me.LabelDesign.Lines.Add(lLine)
              Case "orderby"
                lLine = New List(Of Tortenix.CoreV4.TableColumnPair)
                Me.LabelDesign.OrderBy = lLine
              Case "field"
                While lXmlReader.MoveToNextAttribute()
                  Select Case lXmlReader.Name.ToLower
                    Case "datacolumn"
                      Dim lIDX As Integer = lXmlReader.Value.IndexOf(".")
                      If lIDX >= 0 Then
                        lLine.Add(New Tortenix.CoreV4.TableColumnPair(Mid(lXmlReader.Value, 1, lIDX), Mid(lXmlReader.Value, lIDX + 2)))
                      Else
                        lLine.Add(New Tortenix.CoreV4.TableColumnPair("", lXmlReader.Value))
                      End If

                  End Select
                End While
                lXmlReader.MoveToElement() 'Move the reader back to the element node.

              Case "connection"
                Me.LabelDesign.Connection = New Tortenix.Connector.Connection(lXmlReader)

              Case "sql"
                While lXmlReader.MoveToNextAttribute()
                  Select Case lXmlReader.Name.ToLower
                    Case "text"
                      Me.LabelDesign.SQL = lXmlReader.Value
                  End Select
                End While
                lXmlReader.MoveToElement() 'Move the reader back to the element node.

            End Select

          End If

        Loop

      Else
        Throw New System.Exception("The stream does not contain a label definition")
      End If
    Catch lEx As System.Exception
      ' As in the file overload, every failure is reported with this one message.
      Throw New System.Exception("The stream does not contain a valid label definition")
    End Try


  End Sub

End Class
#End Region
