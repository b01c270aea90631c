Imports System.IO
Imports System.Xml
Imports Tortenix.Core.ViewModels

''' <summary>
''' The V5 report document's state, its design and generated report, its page layout and the
''' summary and format helpers that the layout pieces call.
''' </summary>
Partial Public Class InsightDocumentReportViewModel
	Inherits BaseViewModel
	Implements IInsightDocumentViewModel

	Private m_DesignReport As InsightReportShared
	Private SectionNo As Integer
	Private ProcessedCount As Integer

	''' <summary>
	''' A shape drawn on the page whose bottom edge lies in a later sub area. VerticalOffset is
	''' the position where its current segment began, so its height can be set when the bottom
	''' is reached. Started at 100 and ended at 340 with BottomVertOffset 10, it gets 250.
	''' </summary>
	Public Class ShapeDrawing
		Public DisplayShape As BasicShape
		Public VerticalOffset As Integer
		Public HorizontalOffset As Integer
		Public InsightRenderObject As Object

		Public Sub New(ByVal DisplayShape As BasicShape, ByVal InsightRenderObject As Object, ByVal VerticalOffset As Integer, ByVal HorizontalOffset As Integer)
			Me.DisplayShape = DisplayShape
			Me.VerticalOffset = VerticalOffset
			Me.HorizontalOffset = HorizontalOffset
			Me.InsightRenderObject = InsightRenderObject
		End Sub
	End Class

#Region "Properties"
	Private m_DocumentName As String
	Public Property DocumentName As String Implements IInsightDocumentViewModel.DocumentName
		Get
			Return m_DocumentName
		End Get
		Set(ByVal value As String)
			If Me.ChangePropertyValue(m_DocumentName, value, "") Then
				Me.RaisePropertyChanged("DocumentName")
			End If
		End Set
	End Property

	Private m_DesignFileName As String
	Public Property DesignFileName As String Implements IInsightDocumentViewModel.DesignFileName
		Get
			Return m_DesignFileName
		End Get
		Set(ByVal value As String)
			If Me.ChangePropertyValue(m_DesignFileName, value, "") Then
				Me.RaisePropertyChanged("DesignFileName")
			End If
		End Set
	End Property

	Private m_Modified As Boolean
	Public Property Modified As Boolean
		Get
			Return m_Modified
		End Get
		Set(ByVal value As Boolean)
			If Me.ChangePropertyValue(m_Modified, value, "") Then
				Me.RaisePropertyChanged("Modified")
			End If
		End Set
	End Property

	Private m_ViewMode As TortenixCoreEnums.ViewModeEnum = TortenixCoreEnums.ViewModeEnum.ViewMode
	''' <summary>
	''' Design or display; InsightViewModel switches it and rebuilds the pages itself.
	''' </summary>
	Public Property ViewMode As TortenixCoreEnums.ViewModeEnum
		Get
			Return m_ViewMode
		End Get
		Set(ByVal value As TortenixCoreEnums.ViewModeEnum)
			If Me.ChangePropertyValue(m_ViewMode, value, "") Then
				Me.RaisePropertyChanged("ViewMode")
			End If
		End Set
	End Property

	Private m_InsightDocumentCollectionViewModel As InsightDocumentCollectionViewModel
	Public Property InsightDocumentCollectionViewModel As InsightDocumentCollectionViewModel Implements IInsightDocumentViewModel.InsightDocumentCollectionViewModel
		Get
			Return m_InsightDocumentCollectionViewModel
		End Get
		Set(ByVal value As InsightDocumentCollectionViewModel)
			If Me.ChangePropertyValue(m_InsightDocumentCollectionViewModel, value, "") Then
				Me.RaisePropertyChanged("InsightDocumentCollectionViewModel")
			End If
		End Set
	End Property

	Private m_Zoom As Single = 1.0
	Public Property Zoom As Single
		Get
			Return m_Zoom
		End Get
		Set(ByVal value As Single)
			If Me.ChangePropertyValue(m_Zoom, value, "") Then
				Me.RaisePropertyChanged("Zoom")
			End If
		End Set
	End Property

	Private m_PageNo As Integer
	Public Property PageNo As Integer
		Get
			Return m_PageNo
		End Get
		Set(ByVal value As Integer)
			If Me.ChangePropertyValue(m_PageNo, value, "") Then
				Me.RaisePropertyChanged("PageNo")
				Me.RaisePropertyChanged("InsightRenderPage")
			End If
		End Set
	End Property

	Private m_CurrentInsightDocumentDataIDX As Integer = -1
	Public Property CurrentInsightDocumentDataIDX As Integer
		Get
			Return m_CurrentInsightDocumentDataIDX
		End Get
		Set(ByVal value As Integer)
			If Me.ChangePropertyValue(m_CurrentInsightDocumentDataIDX, value, "") Then
				' A negative index raises no notifications. A non-negative one shows the first
				' page of that section.
				If Me.CurrentInsightDocumentDataIDX >= 0 Then
					Me.RaisePropertyChanged("CurrentInsightDocumentDataIDX")
					Me.PageNo = 0
					Me.RaisePropertyChanged("InsightRenderPage")
					RaisePropertyChanged("HTMLString")
				End If
			End If
		End Set
	End Property
	Public ReadOnly Property CurrentInsightRenderDocument As InsightRenderDocument
		Get
			If Me.CurrentInsightDocumentDataIDX < 0 Then
				Return Nothing
			Else
				Return Me.InsightDocumentDataList(Me.CurrentInsightDocumentDataIDX).InsightRenderDocument
			End If
		End Get
	End Property

	Private m_InsightDocumentDataList As New List(Of InsightDocumentData)
	Public Property InsightDocumentDataList As List(Of InsightDocumentData)
		Get
			Return m_InsightDocumentDataList
		End Get
		Set(ByVal value As List(Of InsightDocumentData))
			If Me.ChangePropertyValue(m_InsightDocumentDataList, value, "") Then
				Me.RaisePropertyChanged("InsightDocumentDataList")
			End If
		End Set
	End Property

	Public ReadOnly Property Design As InsightReportShared
		Get
			Return m_DesignReport
		End Get
	End Property
	Public ReadOnly Property Report As InsightReport
		Get
			Return m_Report
		End Get
	End Property

	Public ReadOnly Property TortenixDocumentType As IInsightDocumentViewModel.TortenixDocumentTypeEnum Implements IInsightDocumentViewModel.TortenixDocumentType
		Get
			Return IInsightDocumentViewModel.TortenixDocumentTypeEnum.Report
		End Get
	End Property
#End Region

	Public Sub New(ByVal InsightDocumentCollectionViewModel As InsightDocumentCollectionViewModel)
		Me.InsightDocumentCollectionViewModel = InsightDocumentCollectionViewModel
		Me.ListOfPrevValues = New Dictionary(Of Integer, Dictionary(Of String, String))
	End Sub

#Region "File Functions"
	''' <summary>
	''' Loads a design from XML whose root element is "report" or "template", compared
	''' case-insensitively; both are read into an InsightReport. Reading starts from position 0,
	''' so the stream must support seeking. Fragment conformance accepts input that is not a
	''' single well-formed document.
	''' </summary>
	Public Sub OpenDesign(ByVal DefinitionStream As Stream)
		Me.DesignFileName = ""
		Dim ReportSerialiser As ReportSerialiser
		Dim xmlr As XmlReader
		Dim xmlReaderSettings As XmlReaderSettings

		xmlReaderSettings = New XmlReaderSettings
		xmlReaderSettings.ConformanceLevel = ConformanceLevel.Fragment
		xmlReaderSettings.IgnoreWhitespace = True
		xmlReaderSettings.IgnoreComments = True

		DefinitionStream.Position = 0
		xmlr = XmlReader.Create(DefinitionStream, xmlReaderSettings)
		xmlr.MoveToContent()
		If xmlr.Name.ToLower = "report" Then
			ReportSerialiser = New ReportSerialiser()
			Me.m_DesignReport = New InsightReport(Me)
			ReportSerialiser.ReadReportAttributes(xmlr, Me.m_DesignReport)
		ElseIf xmlr.Name.ToLower = "template" Then
			ReportSerialiser = New ReportSerialiser()
			Me.m_DesignReport = New InsightReport(Me)
			ReportSerialiser.ReadReportAttributes(xmlr, Me.m_DesignReport)
		Else
			Throw New Exception("The Stream does not contain a report definition")
		End If
	End Sub

#End Region

	''' <summary>
	''' Chooses the band level that starts a new output section, then lays the whole report out.
	''' SectionBandLevel 1 is the report itself, the first band is level 2, its first child
	''' level 3, and so on. With bands Region &gt; Customer &gt; Order and SectionBandColumn
	''' "Customer", the walk stops at level 3, and every Customer group becomes its own
	''' document.
	''' </summary>
	Protected Friend Function CreatePages(ByVal MasterRecords As Integer) As Boolean
		Dim MasterRecordCount As Integer
		Dim NewPageReq As Boolean
		Dim InsightRenderDocument As InsightRenderDocument = Nothing
		Dim CurrentPageNo As Integer = 0
		Dim SectionBandFound As Boolean
		Me.SectionNo = 0
		Me.PageNo = 0
		Me.ShapeDrawings = New List(Of ShapeDrawing)
		Me.ProcessedCount = 0
		MasterRecordCount = 0
		NewPageReq = True
		If Me.Design.isReport() Then
			' No section column, or no bands, makes the whole report one section.
			' "__SectionNo" makes every top-level band instance a section.
			If Me.Design.asReport.SectionBandColumn = "" Or Me.Design.ChildBands.Count = 0 Then
				Me.Design.asReport.SectionBandLevel = 1
				GoTo CreatePagesAtLevelOne
			ElseIf Me.Design.asReport.SectionBandColumn = "__SectionNo" Then
				Me.Design.asReport.SectionBandLevel = 2
				GoTo CreatePagesAtLevelOne
			End If
			SectionBandFound = False
			Me.Design.asReport.SectionBandLevel = 1
			Dim LoopBand As Band = Me.Design.ChildBands(0)
			Do While Not LoopBand Is Nothing
				Me.Design.asReport.SectionBandLevel += 1
				' Band columns are matched case-insensitively. If the chain ends without a
				' match, the level falls back to 1 and a warning is shown.
				If LoopBand.BandDataColumn.ToLower = Me.Design.asReport.SectionBandColumn.ToLower Then
					SectionBandFound = True
					Exit Do
				End If
				If LoopBand.ChildBands.Count = 0 Then
					Me.Design.asReport.SectionBandLevel = 1
					Exit Do
				End If
				LoopBand = LoopBand.ChildBands(0)
			Loop
			If Not SectionBandFound Then
				BaseViewModel.DisplayMessage("ValidateAsync Report", "Warning - The Section Band Column " & Me.Design.asReport.SectionBandColumn & " can not be found in the list of defined report bands")
			End If
		End If
CreatePagesAtLevelOne:
		' Layout starts at vertical position 0 with no document. ProcessDetailBands creates
		' one when it reaches the section level.
		Me.ProcessDetailBands(MasterRecords, 1, Report, MasterRecordCount, 0, InsightRenderDocument, CurrentPageNo, NewPageReq, False, Nothing)
		' During layout, NewPage uses PageNo as a running page counter. It is reset here for
		' the viewer, which uses it as a zero-based index into the current document's pages.
		Me.PageNo = 0
		Me.CurrentInsightDocumentDataIDX = 0
		Return True
	End Function

	''' <summary>
	''' Lays out one generated segment and, recursively, its child bands at Level + 1. Vertical
	''' position, current page, document and the new-page request are ByRef and shared across
	''' the whole recursion, so each call continues where the previous one stopped. Nothing is
	''' drawn while InsightRenderDocument is Nothing. That is the case for levels above the
	''' section level until the first section starts.
	''' </summary>
	Private Sub ProcessDetailBands(ByVal MasterRecords As Integer, ByVal Level As Integer, ByVal Segment As SegmentBase, ByRef vPagePosition As Integer, ByVal hPagePosition As Integer, ByRef InsightRenderDocument As InsightRenderDocument, ByRef CurrentPageNo As Integer, ByRef NewPageReq As Boolean, ByVal inSubreport As Boolean, ByVal ParentSubArea As SubArea)
		Dim hStartPostion As Integer = hPagePosition
		Dim DrawnShapes As New List(Of ShapeDrawing)
		' Reaching the section level always starts a new document and requests a new page.
		' Page numbers continue across documents: if the previous document starts at page 1
		' and has 3 pages, this one starts at 4.
		If Level = Me.Design.asReport.SectionBandLevel Then
			Dim PageNo As Integer
			If Not InsightRenderDocument Is Nothing Then
				PageNo = InsightRenderDocument.FirstPageNo + InsightRenderDocument.Pages.Count
			Else
				PageNo = 1
			End If
			InsightRenderDocument = New InsightRenderDocument() With {
			.ReportSourceDescription = Me.Design.asReport.ReportSource & " " & Me.Design.Name & " V" & Me.Design.VersionMajor & "." & Me.Design.VersionMinor, .FirstPageNo = PageNo}
			' The page counter indexes the new document's pages from its first.
			CurrentPageNo = 0
			NewPageReq = True
		ElseIf Level < Me.Design.asReport.SectionBandLevel Then
			If Not Me.Design.asReport.PublishContactIDColumn = "" Then
				If Segment.Header.Visible(Segment.Report.EvaluateClassInstance, Segment.Header.DataRow) Then
					If Not Segment.Header.Name = "__ReportHeader" Then
					End If
				ElseIf Segment.Footer.Visible(Segment.Report.EvaluateClassInstance, Segment.Header.DataRow) Then
					If Not Segment.Footer.Name = "__ReportFooter" Then
					End If
				End If
			End If
		End If

		If Not InsightRenderDocument Is Nothing Then
			If TypeOf Segment Is Band Then
				If CType(Segment, Band).NewPage Then NewPageReq = True
			End If
			' With a section column set, the report header is repeated at the start of every
			' section document.
			If Not Me.Design.asReport.SectionBandColumn = "" AndAlso Level = Me.Design.asReport.SectionBandLevel Then
				If Me.Report.Header.Visible(Me.Report.EvaluateClassInstance, Me.Report.Header.DataRow) Then
					AddReportArea(False, NewPageReq, Level, Me.Report.Header, vPagePosition, hPagePosition, CurrentPageNo, InsightRenderDocument, inSubreport, ParentSubArea)
				End If
			End If
			' KeepTogether on an inner band moves the whole segment to a fresh page when it
			' does not fit above the page footer but would fit on an empty page. Take a
			' useable height of 1000, a page footer of 50, position 800 and a segment of 200:
			' 800 + 200 > 950 forces the break. A segment whose first-child chain contains a
			' NewPage band is left to that band.
			If Level > Me.Design.asReport.SectionBandLevel Then
				If (TypeOf Segment Is Band) Then
					If CType(Segment, Band).KeepTogether Then
						If Not SegmentContainsNewPage(Segment) Then
							Dim ActualHeight As Integer = GetSegmentActualHeight(Segment)
							If vPagePosition + ActualHeight > Me.Report.UseableHeight() - Me.Report.PageFooter(Me.Report.EvaluateClassInstance, Me.Report.Footer.DataRow) Then
								If ActualHeight < Me.Design.UseableHeight() Then
									'Check it would fit on an empty Page
									NewPageReq = True
								End If
							End If
						End If
					End If
				End If
			End If
			If Segment.Header.Visible(Segment.Report.EvaluateClassInstance, Segment.Header.DataRow) Then
				If Segment.Header.KeepTogether And Not NewPageReq Then
					Dim Headeractualheight As Integer = GetAreaActualHeight(Segment.Header)
					If vPagePosition + Headeractualheight > Me.Design.UseableHeight() - Me.Design.PageFooter(Me.Design.EvaluateClassInstance, Me.Report.Footer.DataRow) Then
						If Headeractualheight < Me.Design.UseableHeight Then
							'Check it would fit on an empty Page
							NewPageReq = True
						End If
					End If
				End If
				EvaluateAreaFields(Segment.Header, Segment.Header.DataRow, ReportStageEnum.WriteReport)
				AddReportArea(False, NewPageReq, Level, Segment.Header, vPagePosition, hPagePosition, CurrentPageNo, InsightRenderDocument, inSubreport, ParentSubArea)
				' A new group header starts a new run for HideIfDuplicated, so remembered
				' values at this level and deeper are cleared.
				ClearFollowingDuplicationValues(Level)
			End If
		End If

		'Process Details, Child Bands, Ancilliary bands and footers
		If Segment.Details.Count Then
			' CreateBaseFieldLabel indexes ListOfPrevValues(Level) directly, so the entry must
			' exist before details are drawn.
			If Not ListOfPrevValues.ContainsKey(Level) Then ListOfPrevValues.Add(Level, New Dictionary(Of String, String))
			hPagePosition = hStartPostion
			Dim EndVerticalPosition As Integer = vPagePosition
			Dim BeginVerticalPosition As Integer = vPagePosition
			For Each Detail As Detail In Segment.Details
				EvaluateAreaFields(Detail, Detail.DataRow, ReportStageEnum.WriteReport)
				If Detail.Visible(Detail.Report.EvaluateClassInstance, Detail.DataRow) Then
					' This is the detail's designed height for its row. It is recomputed from
					' the content when the detail can grow or must stay together.
					Dim AreaActualHeight As Integer = Detail(Detail.Report.EvaluateClassInstance, Detail.DataRow)
					If Detail.KeepTogether Or Detail.HeightCanGrow Then
						AreaActualHeight = GetAreaActualHeight(Detail)
						If Detail.KeepTogether Then
							If vPagePosition + AreaActualHeight > Me.Report.UseableHeight() - Me.Report.PageFooter(Detail.Report.EvaluateClassInstance, Me.Report.Footer.DataRow) Then
								If AreaActualHeight < Me.Design.UseableHeight Then
									'Check that it would fit in one page, if not - let it run over
									NewPageReq = True
								End If
							End If
						End If
					End If
					EndVerticalPosition = AddReportArea(False, NewPageReq, Level, Detail, vPagePosition, hPagePosition, CurrentPageNo, InsightRenderDocument, inSubreport, ParentSubArea, AreaActualHeight)
					BeginVerticalPosition = vPagePosition
					' A DetailWidth above 0 lays details side by side. After each detail, the
					' column moves right by DetailWidth. If another column would cross the
					' right margin, it wraps back to the start and keeps the advanced
					' position; otherwise the position returns to the top of the row just
					' drawn. With start 0, width 200, page width 850 and right margin 50,
					' details sit at 0, 200, 400 and 600 before wrapping.
					If Detail.DetailWidth > 0 Then
						hPagePosition = hPagePosition + Detail.DetailWidth
						If hPagePosition + Detail.DetailWidth > Detail.Report.PageWidth - Detail.Report.RightMargin Then
							hPagePosition = hStartPostion
						Else
							vPagePosition = EndVerticalPosition
						End If
					End If
				End If
				Me.ProcessedCount += 1
			Next
			' A part-filled last row leaves the position below that row and moves the column
			' back to its start.
			If hPagePosition > hStartPostion Then
				hPagePosition = hStartPostion
				vPagePosition = BeginVerticalPosition
			End If

			Dim ySubAreaOffset As Short = 0
			' Shapes whose bottom edge lies in one of these sub areas were left open when
			' drawn. They are stretched to the current position here, then dropped from the
			' pending list. Sub area names come from the first detail only.
			For Each vSubArea As SubArea In Segment.Details.Item(0).SubAreas
				For ShapeIDX As Integer = 0 To Me.ShapeDrawings.Count - 1
					If Me.ShapeDrawings(ShapeIDX).DisplayShape.BottomSubArea = vSubArea.Name Then
						If TypeOf Me.ShapeDrawings(ShapeIDX).InsightRenderObject Is InsightRenderLine Then
							CType(Me.ShapeDrawings(ShapeIDX).InsightRenderObject, InsightRenderLine).Y2 = vPagePosition - Me.ShapeDrawings(ShapeIDX).VerticalOffset + Me.ShapeDrawings(ShapeIDX).DisplayShape.BottomVertOffset - Me.Design.TopMargin - Segment.Details.Item(0).VisibleHeight(Segment.Report.EvaluateClassInstance)
						Else
							CType(Me.ShapeDrawings(ShapeIDX).InsightRenderObject, InsightRenderRectangle).Height = vPagePosition - Me.ShapeDrawings(ShapeIDX).VerticalOffset - Me.Design.TopMargin + Me.ShapeDrawings(ShapeIDX).DisplayShape.BottomVertOffset - Segment.Details.Item(0).VisibleHeight(Segment.Report.EvaluateClassInstance)
						End If
						DrawnShapes.Add(Me.ShapeDrawings(ShapeIDX))
					End If
				Next
				ySubAreaOffset = ySubAreaOffset + vSubArea.VisibleHeight(Segment.Report.EvaluateClassInstance, CType(vSubArea.Parent, AreaBase).DataRow)
			Next
		End If

		For Each ChildBand As Band In Segment.ChildBands
			Me.ProcessDetailBands(MasterRecords, Level + 1, ChildBand, vPagePosition, hPagePosition, InsightRenderDocument, CurrentPageNo, NewPageReq, inSubreport, ParentSubArea)
		Next

		If Not InsightRenderDocument Is Nothing Then
			If Segment.Footer.Visible(Segment.Report.EvaluateClassInstance, Segment.Footer.DataRow) Then
				EvaluateAreaFields(Segment.Footer, Segment.Footer.DataRow, ReportStageEnum.WriteReport)
				Dim FooterActualHeight As Integer = GetAreaActualHeight(Segment.Footer)

				' BottomOfPage pushes the footer down to sit directly above the page footer
				' when there is room. With useable height 1000, page footer 60 and footer 40,
				' a footer reached at 500 is drawn at 900.
				If Segment.Footer.BottomOfPage Then
					If Me.Design.UseableHeight - Me.Design.PageFooter(Segment.Report.EvaluateClassInstance, Me.Design.PageFooter.DataRow) - FooterActualHeight > vPagePosition Then
						vPagePosition = Me.Design.UseableHeight - Me.Design.PageFooter(Segment.Report.EvaluateClassInstance, Me.Design.PageFooter.DataRow) - FooterActualHeight
					End If
				End If
				If Segment.Footer.KeepTogether Then
					If vPagePosition + FooterActualHeight > Me.Report.UseableHeight() - Me.Report.PageFooter(Segment.Report.EvaluateClassInstance, Me.Report.PageFooter.DataRow) Then
						If FooterActualHeight < Me.Design.UseableHeight Then
							'Check it would fit on an empty Page
							NewPageReq = True
						End If
					End If
				End If
				' The return value is the position where the footer started; shapes that end
				' in its sub areas are closed from there.
				Dim EndVerticalPosition As Integer = AddReportArea(False, NewPageReq, Level, Segment.Footer, vPagePosition, hPagePosition, CurrentPageNo, InsightRenderDocument, inSubreport, ParentSubArea)

				Dim ySubAreaOffset As Short = 0
				For Each vSubArea As SubArea In Segment.Footer.SubAreas
					For ShapeIDX As Integer = 0 To Me.ShapeDrawings.Count - 1
						Try
							If Me.ShapeDrawings(ShapeIDX).DisplayShape.BottomSubArea = vSubArea.Name Then
								If TypeOf Me.ShapeDrawings(ShapeIDX).InsightRenderObject Is InsightRenderLine Then
									CType(Me.ShapeDrawings(ShapeIDX).InsightRenderObject, InsightRenderLine).Y2 = EndVerticalPosition + Me.ShapeDrawings(ShapeIDX).DisplayShape.BottomVertOffset + Me.Report.TopMargin + ySubAreaOffset
								Else
									CType(Me.ShapeDrawings(ShapeIDX).InsightRenderObject, InsightRenderRectangle).Height = EndVerticalPosition - Me.ShapeDrawings(ShapeIDX).VerticalOffset + Me.ShapeDrawings(ShapeIDX).DisplayShape.BottomVertOffset + ySubAreaOffset
								End If
								DrawnShapes.Add(Me.ShapeDrawings(ShapeIDX))
							End If
						Catch
						End Try
					Next
					ySubAreaOffset = ySubAreaOffset + vSubArea.VisibleHeight(Segment.Report.EvaluateClassInstance, CType(vSubArea.Parent, AreaBase).DataRow)
				Next
				ClearFollowingDuplicationValues(Level)
			Else
				' Ensure any shapes are added to DrawnShapes - so they do not get repeated during following pages
				For Each SubArea In Segment.Footer.SubAreas
					Dim ySubAreaOffset As Short = 0
					For ShapeIDX As Integer = 0 To Me.ShapeDrawings.Count - 1
						Try
							If Me.ShapeDrawings(ShapeIDX).DisplayShape.BottomSubArea = SubArea.Name Then
								If TypeOf Me.ShapeDrawings(ShapeIDX).InsightRenderObject Is InsightRenderLine Then
									CType(Me.ShapeDrawings(ShapeIDX).InsightRenderObject, InsightRenderLine).Y2 = vPagePosition + Me.ShapeDrawings(ShapeIDX).DisplayShape.BottomVertOffset + Me.Report.TopMargin + ySubAreaOffset
								Else
									CType(Me.ShapeDrawings(ShapeIDX).InsightRenderObject, InsightRenderRectangle).Height = vPagePosition - Me.ShapeDrawings(ShapeIDX).VerticalOffset + Me.ShapeDrawings(ShapeIDX).DisplayShape.BottomVertOffset + ySubAreaOffset
								End If
								DrawnShapes.Add(Me.ShapeDrawings(ShapeIDX))
							End If
						Catch
						End Try
					Next
					ySubAreaOffset = ySubAreaOffset + SubArea.VisibleHeight(Segment.Report.EvaluateClassInstance, CType(SubArea.Parent, AreaBase).DataRow)
				Next
			End If

			' Closed shapes leave the pending list, so NewPage does not continue them on later
			' pages.
			For Each Shape As ShapeDrawing In DrawnShapes
				Me.ShapeDrawings.Remove(Shape)
			Next

		End If

		' A finished section becomes one InsightDocumentData entry. Sub-reports never produce
		' entries of their own. With SectionPerRecord, every band level below the report also
		' produces an entry.
		If Not inSubreport Then
			If Level = Me.Design.asReport.SectionBandLevel Or
			   (Level > 1 And Me.Design.asReport.SectionPerRecord) Then
				Dim CurDataRecordSource As InsightDocumentData = Nothing

				If Level = 1 Then
					CurDataRecordSource = New InsightDocumentData(InsightRenderDocument)
				Else
					If Me.Design.asReport.SectionBandColumn = "" Then
						CurDataRecordSource = New InsightDocumentData(InsightRenderDocument)
					Else
						Dim ReportBand As Band = CType(Segment, Band)
						Me.SectionNo += 1
						' SectionNo numbers sections in the order they finish, starting at 1.
						' The entry carries the band's publish values.
						CurDataRecordSource = New InsightDocumentData(ReportBand.PublishContactIDValue, Me.SectionNo, ReportBand.SectionBandDescriptionColumnValue, InsightRenderDocument, ReportBand.PublishEmailColumnValue, ReportBand.PublishSMSColumnValue, Me.Design.asReport.PublishDocumentKey)
						CurDataRecordSource.DataObject = ReportBand.DataObject
					End If
				End If
				' Page number texts can only be written once the document's page count is
				' known. "page #" gives "Page 3". "page # of #" gives "Page 3 of 7", where 7
				' is this document's page count. Any other format gives just the number.
				' Matching is case-insensitive.
				For Each Page As InsightRenderPage In InsightRenderDocument.Pages
					For Each PageObject As InsightRenderObject In Page.Children
						If TypeOf PageObject Is InsightRenderPageNo Then
							Dim PageNo As InsightRenderPageNo = PageObject
							Select Case PageNo.Format.ToLower()
								Case "page #"
									PageNo.Text = String.Format("Page {0}", Page.PageNo)
								Case "page # of #"
									PageNo.Text = String.Format("Page {0} of {1}", Page.PageNo, InsightRenderDocument.Pages.Count)
								Case Else
									PageNo.Text = "" & Page.PageNo
							End Select
						End If
					Next
				Next
				Me.InsightDocumentDataList.Add(CurDataRecordSource)
				' The first finished section becomes current at once.
				If Me.InsightDocumentDataList.Count = 1 Then Me.CurrentInsightDocumentDataIDX = 0
			End If
		End If
	End Sub

	''' <summary>
	''' Resolves a summary field's BandName. It tries the segment itself, then "__Report" for
	''' the whole report, then the first-child chain downwards, then the parents upwards. If
	''' nothing matches, the starting segment is used.
	''' </summary>
	Private Function FindSummaryFieldSegment(ByVal Segment As SegmentBase, ByVal SummaryField As SummaryField) As SegmentBase
		If Segment.Name = SummaryField.BandName Then
			Return Segment
		End If
		If SummaryField.BandName = "__Report" Then
			Return Segment.Report
		End If

		Dim LoopSegment As SegmentBase = Segment
		Do While Not LoopSegment.ChildBands.Count = 0
			LoopSegment = LoopSegment.ChildBands(0)
			If LoopSegment.Name = SummaryField.BandName Then Return LoopSegment
		Loop

		LoopSegment = Segment
		Do While Not LoopSegment.Parent Is Nothing
			LoopSegment = LoopSegment.Parent
			If LoopSegment.Name = SummaryField.BandName Then Return LoopSegment
		Loop

		Return Segment
	End Function

	''' <summary>
	''' Computes a summary over a segment. If the summarised field sits in the segment's header
	''' or footer, that single value is returned, except that Count gives 1 and Max and Min give
	''' 0. Otherwise child bands are combined recursively; a segment without child bands has its
	''' details scanned instead.
	''' </summary>
	Private Function GetBandSummary(ByVal Segment As SegmentBase, ByVal SummaryField As SummaryField) As Double
		Dim SummaryValue As Double = 0

		'Check in the Header
		For Each SubArea As SubArea In Segment.Header.SubAreas
			For Each DisplayObject As DisplayObject In SubArea.DisplayObjects
				If DisplayObject.Name = SummaryField.DetailFieldName Then  ' Summary Field has been found
					Select Case SummaryField.FieldSummaryType
						Case FieldSummaryTypeEnum.Max, FieldSummaryTypeEnum.Min
							'Do Nothing
						Case FieldSummaryTypeEnum.Count
							'Increment SummaryValue
							SummaryValue += 1
						Case Else
							Select Case DisplayObject.DisplayObjectType
								Case DisplayObjectTypeEnum.SubReport
								'Do Nothing
								Case DisplayObjectTypeEnum.Image
								'Do Nothing
								Case DisplayObjectTypeEnum.DataField
									If CoreFunctions.IsNumeric(Me.EvaluateField(DisplayObject, Segment.Header.DataRow, False)) Then SummaryValue += Me.EvaluateField(DisplayObject, Segment.Header.DataRow, False)
								Case DisplayObjectTypeEnum.LocalField
									If CoreFunctions.IsNumeric(Me.EvaluateField(DisplayObject, Segment.Header.DataRow, False)) Then SummaryValue += Me.EvaluateField(DisplayObject, Segment.Header.DataRow, False)
								Case DisplayObjectTypeEnum.SummaryField, DisplayObjectTypeEnum.FormulaField
									SummaryValue += Me.EvaluateField(DisplayObject, Segment.Header.DataRow, False)
							End Select
					End Select
					Return SummaryValue
				End If
			Next
		Next
		For Each SubArea As SubArea In Segment.Footer.SubAreas
			For Each DisplayObject As DisplayObject In SubArea.DisplayObjects
				If DisplayObject.Name = SummaryField.DetailFieldName Then  ' Summary Field has been found
					Select Case SummaryField.FieldSummaryType
						Case FieldSummaryTypeEnum.Max, FieldSummaryTypeEnum.Min
							'Do Nothing
						Case FieldSummaryTypeEnum.Count
							'Increment SummaryValue
							SummaryValue += 1
						Case Else
							Select Case DisplayObject.DisplayObjectType
								Case DisplayObjectTypeEnum.SubReport
								'Do Nothing
								Case DisplayObjectTypeEnum.Image
								'Do Nothing
								Case DisplayObjectTypeEnum.DataField
									If CoreFunctions.IsNumeric(Me.EvaluateField(DisplayObject, Segment.Footer.DataRow, False)) Then SummaryValue += Me.EvaluateField(DisplayObject, Segment.Footer.DataRow, False)
								Case DisplayObjectTypeEnum.LocalField
									If CoreFunctions.IsNumeric(Me.EvaluateField(DisplayObject, Segment.Footer.DataRow, False)) Then SummaryValue += Me.EvaluateField(DisplayObject, Segment.Footer.DataRow, False)
								Case DisplayObjectTypeEnum.SummaryField, DisplayObjectTypeEnum.FormulaField
									SummaryValue += Me.EvaluateField(DisplayObject, Segment.Footer.DataRow, False)
							End Select
					End Select
					Return SummaryValue
				End If
			Next
		Next
		'Not found, so iterate through any children
		Dim MaxValue As Double = 0
		Dim MaxValueFound As Boolean = False
		Dim MinValue As Double = 0

		Dim MinValueFound As Boolean = False
		Dim CountValue As Double = 0
		Dim AveCount As Double = 0
		If Not Segment.ChildBands.Count = 0 Then
			For Each ChildBand As Band In Segment.ChildBands
				Try
					Select Case SummaryField.FieldSummaryType
						Case FieldSummaryTypeEnum.Count
							' Count and Sum add the child results. Ave averages the child
							' averages, so each child counts once whatever its size. An
							' exception in a child is swallowed: the child adds nothing, but
							' for Ave it is still counted.
							SummaryValue = SummaryValue + Me.GetBandSummary(ChildBand, SummaryField)
						Case FieldSummaryTypeEnum.Sum
							SummaryValue = SummaryValue + Me.GetBandSummary(ChildBand, SummaryField)
						Case FieldSummaryTypeEnum.Ave
							CountValue += 1
							AveCount += Me.GetBandSummary(ChildBand, SummaryField)
						Case FieldSummaryTypeEnum.Max
							Dim TempMax As Double = Me.GetBandSummary(ChildBand, SummaryField)
							' The first child result always sets Max and Min.
							If Not MaxValueFound Or TempMax > MaxValue Then MaxValue = TempMax
							MaxValueFound = True
						Case FieldSummaryTypeEnum.Min
							Dim TempMin As Double = Me.GetBandSummary(ChildBand, SummaryField)
							If Not MinValueFound Or TempMin < MinValue Then MinValue = TempMin
							MinValueFound = True
					End Select
				Catch ex As Exception
				End Try
			Next
		Else
			For Each Detail As Detail In Segment.Details
				For Each SubArea As SubArea In Detail.SubAreas
					' The average's divisor counts every sub area of every detail, not only
					' matching values. Values 2, 4 and 9 in three single-sub-area details give
					' 5. With no details, 0/0 yields NaN in Double arithmetic.
					CountValue += 1
					For Each DisplayObject As DisplayObject In SubArea.DisplayObjects
						If DisplayObject.Name = SummaryField.DetailFieldName Then  ' Summary Field has been found
							Select Case SummaryField.FieldSummaryType
								Case FieldSummaryTypeEnum.Count
									SummaryValue += 1
								Case FieldSummaryTypeEnum.Sum
									Select Case DisplayObject.DisplayObjectType
										Case DisplayObjectTypeEnum.SubReport
											'Do Nothing
										Case DisplayObjectTypeEnum.Image
											'Do Nothing
										Case DisplayObjectTypeEnum.DataField
											' Non-numeric data and local field values are left
											' out of the total.
											If CoreFunctions.IsNumeric(Me.EvaluateField(DisplayObject, Detail.DataRow, False)) Then SummaryValue += Me.EvaluateField(DisplayObject, Detail.DataRow, False)
										Case DisplayObjectTypeEnum.LocalField
											If CoreFunctions.IsNumeric(Me.EvaluateField(DisplayObject, Detail.DataRow, False)) Then SummaryValue += Me.EvaluateField(DisplayObject, Detail.DataRow, False)
										Case DisplayObjectTypeEnum.SummaryField, DisplayObjectTypeEnum.FormulaField
											SummaryValue += Me.EvaluateField(DisplayObject, Detail.DataRow, False)
									End Select
								Case FieldSummaryTypeEnum.Ave
									Select Case DisplayObject.DisplayObjectType
										Case DisplayObjectTypeEnum.SubReport
											'Do Nothing
										Case DisplayObjectTypeEnum.Image
											'Do Nothing
										Case DisplayObjectTypeEnum.DataField
											If CoreFunctions.IsNumeric(Me.EvaluateField(DisplayObject, Detail.DataRow, False)) Then AveCount += Me.EvaluateField(DisplayObject, Detail.DataRow, False)
										Case DisplayObjectTypeEnum.LocalField
											If CoreFunctions.IsNumeric(Me.EvaluateField(DisplayObject, Detail.DataRow, False)) Then AveCount += Me.EvaluateField(DisplayObject, Detail.DataRow, False)
										Case DisplayObjectTypeEnum.SummaryField, DisplayObjectTypeEnum.FormulaField
											AveCount += Me.EvaluateField(DisplayObject, Detail.DataRow, False)
									End Select
								Case FieldSummaryTypeEnum.Max
									Dim TempMax As Double = 0
									Select Case DisplayObject.DisplayObjectType
										Case DisplayObjectTypeEnum.DataField
											If CoreFunctions.IsNumeric(Me.EvaluateField(DisplayObject, Detail.DataRow, False)) Then TempMax = Me.EvaluateField(DisplayObject, Detail.DataRow, False)
										Case DisplayObjectTypeEnum.LocalField
											If CoreFunctions.IsNumeric(Me.EvaluateField(DisplayObject, Detail.DataRow, False)) Then TempMax = Me.EvaluateField(DisplayObject, Detail.DataRow, False)
										Case DisplayObjectTypeEnum.SummaryField, DisplayObjectTypeEnum.FormulaField
											TempMax = Me.EvaluateField(DisplayObject, Detail.DataRow, False)
										Case DisplayObjectTypeEnum.SubReport
										Case DisplayObjectTypeEnum.Image
									End Select
									' A value that is not a new maximum skips the rest of this
									' sub area's objects; the minimum case below works the
									' same way.
									If MaxValueFound And TempMax <= MaxValue Then GoTo NextDetailField
									MaxValue = TempMax
									MaxValueFound = True
								Case FieldSummaryTypeEnum.Min
									Dim TempMin As Double = 0
									Select Case DisplayObject.DisplayObjectType
										Case DisplayObjectTypeEnum.DataField
											If CoreFunctions.IsNumeric(Me.EvaluateField(DisplayObject, Detail.DataRow, False)) Then TempMin = Me.EvaluateField(DisplayObject, Detail.DataRow, False)
										Case DisplayObjectTypeEnum.LocalField
											If CoreFunctions.IsNumeric(Me.EvaluateField(DisplayObject, Detail.DataRow, False)) Then TempMin = Me.EvaluateField(DisplayObject, Detail.DataRow, False)
										Case DisplayObjectTypeEnum.SummaryField, DisplayObjectTypeEnum.FormulaField
											TempMin = Me.EvaluateField(DisplayObject, Detail.DataRow, False)
										Case DisplayObjectTypeEnum.SubReport
										Case DisplayObjectTypeEnum.Image
									End Select
									If MinValueFound And TempMin >= MinValue Then GoTo NextDetailField
									MinValue = TempMin
									MinValueFound = True
							End Select
						End If

					Next
NextDetailField:
				Next
			Next
		End If

		Select Case SummaryField.FieldSummaryType
			Case FieldSummaryTypeEnum.Ave
				SummaryValue = AveCount / CountValue
			Case FieldSummaryTypeEnum.Max
				SummaryValue = MaxValue
			Case FieldSummaryTypeEnum.Min
				SummaryValue = MinValue
		End Select
		Return SummaryValue
	End Function

	Private Sub ResolveGreaterValue(ByRef CurrentValue As Integer, ByVal NewValue As Integer)
		If NewValue > CurrentValue Then CurrentValue = NewValue
	End Sub

	''' <summary>
	''' Formats a field value for display. Any failure falls back to ToString, then to "ERROR".
	''' </summary>
	Private Function FormatData(ByVal Field As BaseField, ByVal FieldData As Object) As String
		'Formats the Text Field value 
		Try
			Select Case Field.Format.ToLower
				' Minutes shown as hours and minutes: 135 gives "02:15".
				Case "hoursminutes"
					Dim vNumeric As Double = 0
					If Not FieldData Is DBNull.Value Then
						vNumeric = FieldData
					End If
					Dim iHours As Integer = CInt(vNumeric \ 60)
					vNumeric = vNumeric - (iHours * 60)
					Return String.Format("{0:0#}", iHours) & ":" & String.Format("{0:0#}", vNumeric)
				Case "yesno"
					If FieldData Is DBNull.Value Then Return ""
					If CBool(FieldData) Then Return "Yes" Else Return "No"
				Case "onoff"
					If FieldData Is DBNull.Value Then Return ""
					If CBool(FieldData) Then Return "On" Else Return "Off"
				Case "truefalse"
					If FieldData Is DBNull.Value Then Return ""
					If CBool(FieldData) Then Return "True" Else Return "False"
			End Select

			If Field.DataType Is GetType(Date) Then
				If FieldData Is Nothing OrElse FieldData Is DBNull.Value Then Return ""
				Return String.Format("{0:" & Field.Format & "}", FieldData)
			End If
			' A trailing % is removed from the format and appended as a literal after
			' multiplying by 100, because inside a .NET format string % would scale by 100
			' again. "0.0%" with 0.125 gives "12.5%".
			If Field.Format.Substring(Field.Format.Length - 1, 1) = "%" Then
				Try
					Dim vFieldData As Double = CDbl(FieldData) * 100
					Return String.Format("{0:" & Field.Format.Substring(0, Field.Format.Length - 1) & "}%", vFieldData)
				Catch ex As Exception
					Return "Invalid % Value"
				End Try
			End If
			' DBNull shows as a formatted zero for Decimal fields and as empty text otherwise.
			If FieldData Is DBNull.Value Then
				If Field.DataType Is GetType(Decimal) Then
					Return String.Format("{0:" & Field.Format & "}", 0)
				Else
					Return ""
				End If
			End If
			If CoreFunctions.IsNumeric(FieldData) Then
				Return String.Format("{0:" & Field.Format & "}", CDec(FieldData))
			Else
				Return CStr(FieldData)
			End If

		Catch ex As Exception
			Try
				Return FieldData.ToString
			Catch ex2 As Exception
				Return "ERROR"
			End Try
		End Try
	End Function

	''' <summary>
	''' Builds a canvas font string such as "italic bold 12px Arial". Oblique and Normal add
	''' nothing, and the size is used as pixels.
	''' </summary>
	Private Function CanvasGetFont(ByVal FontFamilyName As String, ByVal FontSize As Single, ByVal FontStyle As TortenixCoreEnums.FontStyleEnum, ByVal FontWeight As TortenixCoreEnums.FontWeightEnum) As String
		Dim Font As String = ""
		Select Case FontStyle
			Case TortenixCoreEnums.FontStyleEnum.Italic
				Font = "italic "
			Case TortenixCoreEnums.FontStyleEnum.Normal
			Case TortenixCoreEnums.FontStyleEnum.Oblique
		End Select
		Select Case FontWeight
			Case TortenixCoreEnums.FontWeightEnum.Bold
				Font = Font & "bold "
			Case TortenixCoreEnums.FontWeightEnum.Normal
		End Select
		Select Case FontSize
			Case 9, 10, 11, 12, 14, 16, 18, 20, 22, 24, 26, 28, 36, 48, 72
				'Do Nothing
			Case Else
				Dim FontPoints As Double = FontSize * 72 / 96
		End Select

		Font = Font & FontSize & "px " & FontFamilyName
		Return Font
	End Function

	''' <summary>
	''' Builds an SVG style attribute. Sizes are in points here, while the canvas font uses
	''' pixels. ExtractColour drops any alpha from Foreground.
	''' </summary>
	Private Function SVGGetTextStyle(ByVal FontFamilyName As String, ByVal FontSize As Single, ByVal FontStyle As TortenixCoreEnums.FontStyleEnum, ByVal FontWeight As TortenixCoreEnums.FontWeightEnum, ByVal Foreground As String, ByVal TextDecoration As TextDecorationEnum) As String
		Dim Style As String = "style=""font-family: " & FontFamilyName & ";" &
							vbTab & "font-size: " & FontSize & "pt;" &
							vbTab & " fill:" & Me.ExtractColour(Foreground)
		Select Case TextDecoration
			Case TextDecorationEnum.Underline
				Style = Style & ";" & vbTab & "text-decoration:underline"
			Case TextDecorationEnum.Strikethrough
				Style = Style & ";" & vbTab & "text-decoration:line-through"
			Case Else
		End Select

		Select Case FontStyle
			Case TortenixCoreEnums.FontStyleEnum.Italic
				Style = Style & ";" & vbTab & "font-style:italic"
			Case TortenixCoreEnums.FontStyleEnum.Oblique
				Style = Style & ";" & vbTab & "font-style:oblique"
		End Select
		Select Case FontWeight
			Case TortenixCoreEnums.FontWeightEnum.Bold
				Style = Style & ";" & vbTab & "font-weight:bold"
			Case TortenixCoreEnums.FontWeightEnum.Normal

		End Select
		Style = Style & """"
		Return Style
	End Function

	''' <summary>
	''' Turns "#AARRGGBB" into "#RRGGBB" by dropping the alpha: "#FF336699" gives "#336699".
	''' Seven-character and named colours pass unchanged. An empty string throws on Substring.
	''' </summary>
	Private Function ExtractColour(ByVal FullColour As String) As String
		If FullColour.Substring(0, 1) = "#" Then
			If FullColour.Length = 7 Then
				Return FullColour
			Else
				Return "#" & FullColour.Substring(3)
			End If
		Else
			Return FullColour
		End If
	End Function

End Class
