' Loads a report design from XML, compiles it, and turns a filtered DataSet into paged render
' objects that are shown as HTML. It also holds designer state such as the selection and its
' context menu. Generation runs in a fixed order: GenerateReportAsync compiles and clones the
' design, ProcessDataRecords pushes each row through the band chain to build a generated report
' tree, and CreatePages lays that tree out through ProcessDetailBands, AddReportArea and NewPage.
' Each finished section becomes an InsightDocumentData, and selecting one lets HTMLString render
' it on demand as one SVG per page. Layout shares mutable state across these methods: the running
' PageNo counter, ShapeDrawings for shapes spanning sub areas or pages, and ListOfPrevValues for
' hide-if-duplicated fields.
Imports System.IO
Imports System.Xml
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp
Imports VelneNor

Public Class InsightDocumentReportViewModel
	Inherits BaseViewModel
	Implements IInsightDocumentViewModel

	''' <summary>
	''' The design loaded by OpenDesign and read through the Design property. Every generation run
	''' clones a fresh m_Report from it, so the design itself stays the template.
	''' </summary>
	Private m_DesignReport As InsightReportShared
	''' <summary>
	''' The generated report for the latest run. GenerateReportAsync and GenerateTemplate replace
	''' it, and layout reads it through the Report property.
	''' </summary>
	Private m_Report As InsightReport
	''' <summary>
	''' Reset to False at the start of each generation. ProcessDataRecords checks it after every row
	''' and returns False when it is set, so setting it stops processing between rows.
	''' </summary>
	Private Abort As Boolean
	''' <summary>
	''' Shapes already drawn whose bottom edge belongs to a later sub area, so their height or end
	''' point is still open. CreatePages resets the list, AddReportArea appends to it, and
	''' ProcessDetailBands and NewPage stretch, redraw and remove entries.
	''' </summary>
	Private ShapeDrawings As List(Of ShapeDrawing)
	''' <summary>
	''' Counts the numbered section documents created while a section band column is set.
	''' CreatePages resets it to zero.
	''' </summary>
	Private SectionNo As Integer
	''' <summary>
	''' Counts the detail areas walked during page layout. CreatePages resets it to zero.
	''' </summary>
	Private ProcessedCount As Integer

	''' <summary>
	''' For each band level, maps a hide-if-duplicated field name to the last text shown for it.
	''' CreateBaseFieldLabel reads and updates it, and ClearFollowingDuplicationValues empties a
	''' level and all deeper ones.
	''' </summary>
	Private ListOfPrevValues As Dictionary(Of Integer, Dictionary(Of String, String))
	''' <summary>
	''' Collects missing-column messages under fixed keys, so each kind is recorded once however
	''' many rows hit it. ProcessDataRecords shows them after band processing.
	''' </summary>
	Private ListOfErrors As New Dictionary(Of String, String)
	Private DragStartPosition As VisualPosition
	Private CurrentDragType As DragTypeEnum = DragTypeEnum.None
	Private CurrentDragDirection As DragDirection = DragDirection.None
	Private CurrentDragSubArea As SubArea = Nothing
	Private CurrentDragSubAreaOrgHeight As Integer = 0

	Private DragChangeMade As Boolean = False
	Private SelectedObjectsSize As List(Of VisualSize)
	Private SelectedObjectsPosition As List(Of VisualPosition)

	''' <summary>
	''' Links a design shape to the render object drawn for it and to the position where drawing
	''' began. VerticalOffset is measured from the top of the usable area without the top margin,
	''' and HorizontalOffset from the left margin. Later code uses these offsets to stretch the
	''' object down to the shape's bottom sub area.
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
			' Change notification is raised only when ChangePropertyValue returns True. The same
			' pattern is used by every settable property below.
			If Me.ChangePropertyValue(m_DocumentName, value, "") Then
				Me.RaisePropertyChanged("DocumentName")
			End If
		End Set
	End Property

	Private m_DesignFileName As String
	Public Property DesignFileName As String
		Get
			Return m_DesignFileName
		End Get
		Set(ByVal value As String)
			If Me.ChangePropertyValue(m_DesignFileName, value, "") Then
				Me.RaisePropertyChanged("DesignFileName")
			End If
		End Set
	End Property

	Private m_ParentInsightWorkspaceDataViewModel As InsightWorkspaceDataViewModel
	Public Property ParentInsightWorkspaceDataViewModel As InsightWorkspaceDataViewModel Implements IInsightDocumentViewModel.ParentInsightWorkspaceDataViewModel
		Get
			Return m_ParentInsightWorkspaceDataViewModel
		End Get
		Set(ByVal value As InsightWorkspaceDataViewModel)
			If Me.ChangePropertyValue(m_ParentInsightWorkspaceDataViewModel, value, "") Then
				Me.RaisePropertyChanged("ParentInsightWorkspaceDataViewModel")
			End If
		End Set
	End Property

	Private m_Modified As Boolean
	''' <summary>
	''' Setting this to True also sets RecreateRequired, so the next switch to view mode regenerates
	''' the output. Setting it to False leaves RecreateRequired as it is.
	''' </summary>
	Public Property Modified As Boolean
		Get
			Return m_Modified
		End Get
		Set(ByVal value As Boolean)
			If Me.ChangePropertyValue(m_Modified, value, "") Then
				Me.RaisePropertyChanged("Modified")
				If value Then
					RecreateRequired = True
				End If
			End If
		End Set
	End Property

	Private m_SelectedItem As Object
	Public Property SelectedItem As Object
		Get
			Return m_SelectedItem
		End Get
		Set(ByVal value As Object)
			If Me.ChangePropertyValue(m_SelectedItem, value, "") Then
				Me.RaisePropertyChanged("SelectedItem")
			End If
		End Set
	End Property

	Private m_RecreateRequired As Boolean
	Public Property RecreateRequired As Boolean
		Get
			Return m_RecreateRequired
		End Get
		Set(ByVal value As Boolean)
			If Me.ChangePropertyValue(m_RecreateRequired, value, "") Then
				Me.RaisePropertyChanged("RecreateRequired")
			End If
		End Set
	End Property

	Private m_ViewMode As TortenixCoreEnums.ViewModeEnum = TortenixCoreEnums.ViewModeEnum.ViewMode
	''' <summary>
	''' Switching into view mode regenerates the report when RecreateRequired is set and then shows
	''' tab 0. Any other mode shows tab 1.
	''' </summary>
	Public Property ViewMode As TortenixCoreEnums.ViewModeEnum
		Get
			Return m_ViewMode
		End Get
		Set(ByVal value As TortenixCoreEnums.ViewModeEnum)
			If Me.ChangePropertyValue(m_ViewMode, value, "") Then
				Me.RaisePropertyChanged("ViewMode")
				' This reads the field that was just updated, so it tests the new mode.
				If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
					If RecreateRequired Then
						' The index setter raises notifications only for values of zero or more,
						' so this reset to -1 stays silent.
						CurrentInsightDocumentDataIDX = -1
						InsightDocumentDataList = New List(Of InsightDocumentData)
						' GenerateReport is an Async Sub and returns at its first Await.
						' RecreateRequired is therefore cleared before pages exist, and the new
						' documents appear when the background work completes.
						GenerateReport()
						RecreateRequired = False
					End If
					SelectedTabIdx = 0
				Else
					SelectedTabIdx = 1
				End If
				' This raises SelectedTabIdx again even when the setter above found no change, so
				' bindings always re-read the tab after a mode change.
				RaisePropertyChanged("SelectedTabIdx")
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
	''' <summary>
	''' During layout NewPage uses this as a running page counter. Afterwards CreatePages resets it
	''' to zero, and it becomes the zero-based index of the page being viewed.
	''' </summary>
	Public Property PageNo As Integer
		Get
			Return m_PageNo
		End Get
		Set(ByVal value As Integer)
			If Me.ChangePropertyValue(m_PageNo, value, "") Then
				Me.RaisePropertyChanged("PageNo")
				' InsightRenderPage is derived from PageNo, so it is raised here as well.
				Me.RaisePropertyChanged("InsightRenderPage")
			End If
		End Set
	End Property

	Public ReadOnly Property InsightRenderPage As InsightRenderPage
		Get
			' Returns Nothing when no document is selected or PageNo is past the last page. For
			' example, a document with 3 pages accepts PageNo 0 to 2.
			If Me.CurrentInsightRenderDocument Is Nothing OrElse Me.CurrentInsightRenderDocument.Pages.Count <= Me.PageNo Then Return Nothing
			Return Me.CurrentInsightRenderDocument.Pages(PageNo)
		End Get
	End Property

	Private m_HTMLEmptyString As String
	''' <summary>
	''' The placeholder page shown while a document has not been rendered yet. It is built on first
	''' read and then cached.
	''' </summary>
	Public ReadOnly Property HTMLEmptyString As String
		Get
			If m_HTMLEmptyString = "" Then
				Dim sbTemp As New Text.StringBuilder
				sbTemp.AppendLine("<!DOCTYPE html>")
				sbTemp.AppendLine("<html>")
				sbTemp.AppendLine(vbTab & "<meta http-equiv=""X-UA-Compatible"" content=""IE=10"" />")
				sbTemp.AppendLine("<head>")
				sbTemp.AppendLine("</head>")
				sbTemp.AppendLine(vbTab & "Please Wait ......")
				sbTemp.AppendLine("</body>")
				sbTemp.AppendLine("</html>")
				m_HTMLEmptyString = sbTemp.ToString
			End If
			Return m_HTMLEmptyString
		End Get
	End Property

	''' <summary>
	''' Returns the cached HTML once the selected document is Rendered, and the placeholder while it
	''' is Rendering or when nothing is selected. For a document not yet rendered, it renders
	''' synchronously first, which raises HTMLString again, and still returns the placeholder, so
	''' bindings pick up the real HTML on that second notification.
	''' </summary>
	Public ReadOnly Property HTMLString As String
		Get
			If CurrentInsightDocumentDataIDX >= 0 Then
				If Me.InsightDocumentDataList(Me.CurrentInsightDocumentDataIDX).RenderStage = InsightDocumentData.RenderStageEnum.Rendered Then
					Return Me.InsightDocumentDataList(Me.CurrentInsightDocumentDataIDX).HTMLString
				ElseIf Me.InsightDocumentDataList(Me.CurrentInsightDocumentDataIDX).RenderStage = InsightDocumentData.RenderStageEnum.Rendering Then
					Return Me.HTMLEmptyString
				Else
					RenderHTMLString()
					Return Me.HTMLEmptyString
				End If
			Else
				Return Me.HTMLEmptyString
			End If
		End Get
	End Property


	Private m_CurrentInsightDocumentDataIDX As Integer = -1
	''' <summary>
	''' Selecting a document resets PageNo to its first page and raises the page and HTML
	''' notifications. Negative values are stored without any notification.
	''' </summary>
	Public Property CurrentInsightDocumentDataIDX As Integer
		Get
			Return m_CurrentInsightDocumentDataIDX
		End Get
		Set(ByVal value As Integer)
			If Me.ChangePropertyValue(m_CurrentInsightDocumentDataIDX, value, "") Then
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
			' A negative index means no document is selected. Any other value is used directly as
			' an index into InsightDocumentDataList.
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

	Public ReadOnly Property DefaultFontFamilyName As String
		Get
			Return "Arial"
		End Get
	End Property

	Public ReadOnly Property TortenixDocumentType As IInsightDocumentViewModel.TortenixDocumentTypeEnum Implements IInsightDocumentViewModel.TortenixDocumentType
		Get
			Return IInsightDocumentViewModel.TortenixDocumentTypeEnum.Report
		End Get
	End Property
	''' <summary>
	''' True only when generation produced more than one document, meaning the output was split into
	''' sections.
	''' </summary>
	Public ReadOnly Property ShowSectionTree As Boolean
		Get
			If Me.InsightDocumentDataList.Count > 1 Then Return True Else Return False
		End Get
	End Property
	Private m_SelectedTabIdx As Integer
	Public Property SelectedTabIdx As Integer
		Get
			Return m_SelectedTabIdx
		End Get
		Set(ByVal value As Integer)
			If Me.ChangePropertyValue(m_SelectedTabIdx, value, "") Then
				RaisePropertyChanged("SelectedTabIdx")
			End If
		End Set
	End Property

#End Region

#Region "Selected Objects Collection"

	Private _SelectedObjects As List(Of ReportElement) = New List(Of ReportElement)
	Public ReadOnly Property SelectedObjects As List(Of ReportElement)
		Get
			Return Me._SelectedObjects
		End Get
	End Property

	''' <summary>
	''' Returns a new array each time, so callers can iterate it while SelectedObjects changes.
	''' </summary>
	Public ReadOnly Property SelectedObjectsArray As ReportElement()
		Get
			Return Me.SelectedObjects.ToArray
		End Get
	End Property

	Private m_SubAreaDragLineVisible As Boolean = False
	Public Property SubAreaDragLineVisible As Boolean
		Get
			Return m_SubAreaDragLineVisible
		End Get
		Set(ByVal value As Boolean)
			If Me.ChangePropertyValue(m_SubAreaDragLineVisible, value, "") Then
				RaisePropertyChanged("SubAreaDragLineVisible")
			End If
		End Set
	End Property

	Private m_ContextMenuItems As List(Of ToolBarItem)
	Public ReadOnly Property ContextMenuItems As List(Of ToolBarItem)
		Get
			If Me.m_ContextMenuItems Is Nothing Then Me.DefineContextMenu()
			Return Me.m_ContextMenuItems
		End Get
	End Property

	''' <summary>
	''' Filters on each item's current ToolBarItemVisible flag. RefreshContextMenu recomputes these
	''' flags and then raises this property.
	''' </summary>
	Public ReadOnly Property ContextMenuItemsFiltered As List(Of ToolBarItem)
		Get
			Return Me.ContextMenuItems.Where(Function(x) x.ToolBarItemVisible = True).ToList
		End Get
	End Property

	''' <summary>
	''' Returns the one category shared by every selected element: direct base type BaseField, then
	''' BasicShape, then BaseImage, then exact type SubArea, tried in that order. An empty or mixed
	''' selection returns Nothing. For example, two elements deriving directly from BaseField give
	''' BaseField, while a field together with a SubArea gives Nothing. Only the immediate base type
	''' is compared, so a class two levels below BaseField matches none of the first three
	''' categories.
	''' </summary>
	Private ReadOnly Property SelectedObjectsCommonClassType As Type
		Get
			Dim SelectedClassType As Type = Nothing
			If Not Me.SelectedObjects.Count = 0 Then
				SelectedClassType = GetType(BaseField)
				For Each ReportElement As ReportElement In Me.SelectedObjects
					If ReportElement.GetType.BaseType <> SelectedClassType Then
						SelectedClassType = Nothing
						Exit For
					End If
				Next
				If SelectedClassType Is Nothing Then
					SelectedClassType = GetType(BasicShape)
					For Each ReportElement As ReportElement In Me.SelectedObjects
						If ReportElement.GetType.BaseType <> SelectedClassType Then
							SelectedClassType = Nothing
							Exit For
						End If
					Next
				End If
				If SelectedClassType Is Nothing Then
					SelectedClassType = GetType(BaseImage)
					For Each ReportElement As ReportElement In Me.SelectedObjects
						If ReportElement.GetType.BaseType <> SelectedClassType Then
							SelectedClassType = Nothing
							Exit For
						End If
					Next
				End If
				If SelectedClassType Is Nothing Then
					SelectedClassType = GetType(SubArea)
					For Each ReportElement As ReportElement In Me.SelectedObjects
						' Sub areas are matched on their exact type, not on their base type as the
						' other categories are.
						If ReportElement.GetType <> SelectedClassType Then
							SelectedClassType = Nothing
							Exit For
						End If
					Next
				End If
			End If
			Return SelectedClassType
		End Get
	End Property

	Private m_DesignShapeList As List(Of FieldExplorerItem)
	''' <summary>
	''' Builds the shape palette once on first read: four entries, each with a display name and an
	''' icon path.
	''' </summary>
	Public ReadOnly Property DesignShapeList As List(Of FieldExplorerItem)
		Get
			If m_DesignShapeList Is Nothing Then
				m_DesignShapeList = New List(Of FieldExplorerItem)
				m_DesignShapeList.Add(New FieldExplorerItem(FieldExplorerItemTypeEnum.Shape, "Rectangle", "M18.500009,22L23.500009,22 23.500009,24 18.500009,24z M8.5000095,22L13.500009,22 13.500009,24 8.5000095,24z M30.000001,20.500006L32.000001,20.500006 32.000001,24.000006 28.500001,24.000006 28.500001,22.000006 30.000001,22.000006z M0,20.500006L2,20.500006 2,22.000006 3.5,22.000006 3.5,24.000006 0,24.000006z M30.000009,9.1660146L32.000009,9.1660146 32.000009,14.832992 30.000009,14.832992z M9.5367432E-06,9.1660146L2.0000095,9.1660146 2.0000095,14.832992 9.5367432E-06,14.832992z M28.500007,5.2452103E-06L32.000008,5.2452103E-06 32.000008,3.5000061 30.000008,3.5000061 30.000008,2.0000053 28.500007,2.0000053z M0,5.2452103E-06L3.5,5.2452103E-06 3.5,2.0000048 2,2.0000048 2,3.5000057 0,3.5000057z M18.500009,0L23.500009,0 23.500009,2.0000001 18.500009,2.0000001z M8.5000095,0L13.500009,0 13.500009,2.0000001 8.5000095,2.0000001z"))
				m_DesignShapeList.Add(New FieldExplorerItem(FieldExplorerItemTypeEnum.Shape, "Horizontal", "M10,12 L23,12 23,14 10,14z"))
				m_DesignShapeList.Add(New FieldExplorerItem(FieldExplorerItemTypeEnum.Shape, "Vertical Line", "M10,2 L12,2 12,22 10,22z"))
				m_DesignShapeList.Add(New FieldExplorerItem(FieldExplorerItemTypeEnum.Shape, "Angle Line", "M2,22 L22,2 24,2 4,22z"))
			End If
			Return m_DesignShapeList
		End Get
	End Property

	Private m_SpecialFieldList As List(Of FieldExplorerItem)
	''' <summary>
	''' Built once on first read. Each entry links a display name to the SpecialFieldTypeEnum value
	''' it inserts.
	''' </summary>
	Public ReadOnly Property SpecialFieldList As List(Of FieldExplorerItem)
		Get
			If m_SpecialFieldList Is Nothing Then
				m_SpecialFieldList = New List(Of FieldExplorerItem)
				m_SpecialFieldList.Add(New FieldExplorerItem(FieldExplorerItemTypeEnum.SpecialField, "__CurrentDate", SpecialFieldTypeEnum.CurrentDate))
				m_SpecialFieldList.Add(New FieldExplorerItem(FieldExplorerItemTypeEnum.SpecialField, "__PageNumber", SpecialFieldTypeEnum.PageNo))
			End If
			Return m_SpecialFieldList
		End Get
	End Property

	Private m_LocalFieldList As List(Of FieldExplorerItem)
	''' <summary>
	''' Built on first read from the keys of the loaded design's local field definitions, so a
	''' design must be loaded first. Definitions added later do not appear, because the list stays
	''' cached.
	''' </summary>
	Public ReadOnly Property LocalFieldList As List(Of FieldExplorerItem)
		Get
			If m_LocalFieldList Is Nothing Then
				m_LocalFieldList = New List(Of FieldExplorerItem)
				For Each LocalFieldName As String In Me.Design.asReport.LocalFieldDefinitions.Keys
					Dim NewItem As New FieldExplorerItem(FieldExplorerItemTypeEnum.LocalField, LocalFieldName)
					m_LocalFieldList.Add(NewItem)
				Next
			End If
			Return m_LocalFieldList
		End Get
	End Property

	Private m_FormulaFieldList As List(Of FieldExplorerItem)
	''' <summary>
	''' Built once from the design's formula field definitions in the same way as LocalFieldList,
	''' with the same caching.
	''' </summary>
	Public ReadOnly Property FormulaFieldList As List(Of FieldExplorerItem)
		Get
			If m_FormulaFieldList Is Nothing Then
				m_FormulaFieldList = New List(Of FieldExplorerItem)
				For Each FormulaFieldName As String In Me.Design.asReport.FormulaFieldDefinitions.Keys
					Dim NewItem As New FieldExplorerItem(FieldExplorerItemTypeEnum.FormulaField, FormulaFieldName)
					m_FormulaFieldList.Add(NewItem)
				Next
			End If
			Return m_FormulaFieldList
		End Get
	End Property

	''' <summary>
	''' Each item's visibility delegate calls ShowContextTool with that item's own key, so these
	''' keys must match the cases in ShowContextTool. An unmatched key leaves the item hidden.
	''' </summary>
	Private Sub DefineContextMenu()
		Me.m_ContextMenuItems = New List(Of ToolBarItem)
		m_ContextMenuItems.Add(New ToolBarItem With {.ToolBarItemKey = "Hide",
													 .ToolBarDsc = "Hide",
													 .ButtonPath = "M21.12103,12.237971C21.335028,12.877969 21.548026,13.517968 21.548026,14.157965 21.548026,17.143957 19.202039,19.490949 16.215056,19.490949 15.57506,19.490949 14.935063,19.27795 14.508065,19.27795z M25.81403,7.3309757C29.227027,9.8909775,31.361024,13.30498,31.574023,13.51798L32.001023,13.94498 31.788024,14.584981C31.361024,15.011982,25.601029,24.397987,16.428039,24.824987L15.78804,24.824987C13.655042,24.824987,11.948044,24.397987,10.028046,23.757988L11.521044,22.050987C13.014043,22.690986 14.508041,22.903986 16.00104,22.903986 23.041034,22.476986 28.161027,16.076982 29.441025,14.15698 28.588027,13.09098 26.881028,10.743978 24.32103,8.8239771z M16.426982,5.6249649C9.5999897,5.6249649 4.0539956,12.024965 2.3469974,14.157964 3.1743091,15.191621 5.0020354,17.626423 7.6365283,19.523155L7.8265727,19.657356 11.243305,16.096071 11.228206,16.050575C11.044074,15.487661 10.880996,14.904362 10.880996,14.157985 10.880996,11.171974 13.226988,8.8249661 16.213976,8.8249661 16.693974,8.8249661 17.173972,8.9453417 17.65397,9.095389L17.887789,9.1704804 20.564341,6.3806907 20.34706,6.3190042C19.040496,5.9518868,17.733356,5.6249649,16.426982,5.6249649z M26.686042,0L28.129035,1.3850106 3.8530284,26.688001 2.4100349,25.303053 6.369997,21.175556 6.0638354,20.936624C2.6296016,18.20261,0.42699957,14.792308,0.42699993,14.585965L0,13.945964 0.42699993,13.518964C0.63999927,13.091964 7.2539923,3.4919652 16.426982,3.491965 18.426667,3.4919652 20.239146,4.0544654 22.039923,4.8276278L22.050099,4.8320748z",
													 .ToolBarToolTip = "Hide Element(s)",
													 .ToolBarItemVisibleAction = Function() Me.ShowContextTool("Hide")})
		m_ContextMenuItems.Add(New ToolBarItem With {.ToolBarItemKey = "Show",
													 .ToolBarDsc = "Show",
													 .ButtonPath = "M15.955595,5.00792C13.615532,5.00792 11.626661,6.9099409 11.51265,9.2629535 11.450638,10.524955 11.89265,11.718964 12.753603,12.623969 13.601616,13.514997 14.750529,14.005997 15.990506,14.007981L15.997586,14.007981C18.518555,14.007981 20.498514,12.029971 20.506449,9.5039527 20.510477,8.2909619 20.042465,7.155945 19.188471,6.3089544 18.342531,5.4689219 17.216568,5.0109412 16.006498,5.00792L15.987577,5.00792z M15.955595,3.0079064C15.987577,3.0079064 16.020535,3.0069298 16.053616,3.0079064 17.737558,3.0079064 19.390494,3.6909251 20.597513,4.888931 21.834438,6.1169364 22.512531,7.7579386 22.506428,9.5099647 22.494465,13.154978 19.637562,16.007994 15.998563,16.007994L15.988553,16.007994C14.19658,16.005004 12.532536,15.294 11.30562,14.003007 10.062592,12.697975 9.4275886,10.979976 9.5146238,9.1659686 9.6796609,5.7599394 12.563542,3.0079064 15.955595,3.0079064z M16.151735,1.9998558C15.382221,1.9882844 14.610852,2.0561711 13.813528,2.2039151 12.13862,2.5149221 10.494594,3.1449313 8.7896558,4.1309306 6.4226161,5.496937 4.2787181,7.2589423 2.2506634,9.5049598 4.623685,12.124973 7.112672,14.06798 9.8456746,15.436 11.97761,16.504 14.01958,17.037024 15.993558,16.998999L16.002592,16.998999 16.010525,16.998999C16.046536,16.998999 16.08157,16.998999 16.116604,16.998999 17.962532,16.998999 19.802477,16.554019 21.737515,15.640988 24.62347,14.279986 27.254423,12.27097 29.768435,9.5049598 28.044455,7.6029388 26.266398,6.0699389 24.337464,4.8159325 21.733486,3.1239047 19.377556,2.2409029 16.921526,2.0378987 16.664541,2.0163989 16.408241,2.0037131 16.151735,1.9998558z M16.188055,0.0013575708C16.489538,0.0056544765 16.789539,0.02015424 17.08754,0.044904186 19.847521,0.27290253 22.57552,1.28591 25.427418,3.1389193 27.637476,4.5759408 29.656376,6.3459417 31.598372,8.5499665 32.133398,9.157973 32.135351,9.8509709 31.603377,10.453972 28.80348,13.621992 25.855391,15.910002 22.591509,17.450021 20.383526,18.49202 18.26453,18.999013 16.117581,18.999013 16.046536,18.999013 15.975614,18.999013 15.901518,18.999013 13.610527,18.999013 11.33565,18.418015 8.9506646,17.224007 5.8276516,15.661008 3.0137171,13.419995 0.34467826,10.37197 -0.022261173,9.950977 -0.20829433,9.2689654 0.36774931,8.6139628 2.6516603,5.9969403 5.0807115,3.9629302 7.7896668,2.3979167 9.6946756,1.2979034 11.546584,0.59089787 13.448542,0.23689154 14.365799,0.067403397 15.283605,-0.011532759 16.188055,0.0013575708z",
													 .ToolBarToolTip = "Show Element(s)",
													 .ToolBarItemVisibleAction = Function() Me.ShowContextTool("Show")})
		m_ContextMenuItems.Add(New ToolBarItem With {.ToolBarItemKey = "Delete",
													 .ToolBarDsc = "Delete",
													 .ButtonPath = "M2.2927691,29.869995L29.987991,29.869995C30.572986,29.869995 31.051994,30.350006 31.051994,30.93399 31.051994,31.522003 30.572986,32 29.987991,32L2.2927691,32C1.7077578,32 1.2287654,31.522003 1.2287652,30.93399 1.2287654,30.350006 1.7077578,29.869995 2.2927691,29.869995z M9.8858304,11.558014L2.1267674,19.368011 7.0638022,24.429993C7.4928064,24.862,8.5888075,25.610016,9.1948151,25.610016L12.466844,25.610016C13.073843,25.610016,13.934858,24.862,14.364853,24.429993L18.478898,20.153992z M19.202903,0C19.747905,0,20.292909,0.24398804,20.707904,0.65899658L29.412975,9.3980103C30.240983,10.225006,30.240983,11.653992,29.412975,12.483002L16.103881,25.936005C15.274865,26.766998,13.640849,27.73999,12.466844,27.73999L9.1948151,27.73999C8.0238165,27.73999,6.3878021,26.766998,5.5577931,25.936005L0.62175103,20.708008C-0.20725034,19.880005,-0.20725034,18.52301,0.62175103,17.697998L17.69688,0.6210022C18.108886,0.20599365,18.656894,0,19.202903,0z",
													 .ToolBarToolTip = "Delete Element(s)",
													 .ToolBarItemVisibleAction = Function() Me.ShowContextTool("Delete")})
		m_ContextMenuItems.Add(New ToolBarItem With {.ToolBarItemKey = "Copy",
													 .ToolBarDsc = "Copy",
													 .ButtonPath = "M11.575005,11.575L11.575005,29.731 27.00801,29.731 27.00801,15.887001 22.695008,15.887001 22.695008,11.575z M2.0420017,1.8170004L2.0420017,20.2 2.0420017,20.202 9.7590036,20.202 9.7590036,9.5340002 17.475007,9.5340002 17.475007,6.1300001 13.163005,6.1300001 13.163005,1.8170004z M0,0L13.163005,0 19.291007,5.9000001 19.291007,9.5320003 22.923008,9.5320003 22.923008,9.5309999 28.82401,15.886 28.82401,32.000001 9.5320034,32.000001 9.5320034,22.241 0,22.241z",
													 .ToolBarToolTip = "Copy Element(s)",
													 .ToolBarItemVisibleAction = Function() Me.ShowContextTool("Copy")})
		m_ContextMenuItems.Add(New ToolBarItem With {.ToolBarItemKey = "InsertText",
													 .ToolBarDsc = "Insert Text",
													 .ButtonPath = "M0,15.93199L13.813995,15.93199 13.813995,19.913981 13.041,19.913981 12.673004,17.749981 7.8170013,17.749981 7.8170013,29.345 9.3679962,29.345 9.3679962,30.758999 4.7539978,30.758999 4.7539978,29.345 5.996994,29.345 5.996994,17.749981 1.1419983,17.749981 0.77400208,19.913981 0,19.913981z M3.4069977,0L5.572998,0 29.832993,0 32,0 32,3.0350304 32,7.6480019 31.132996,7.6480019 30.348999,3.0350304 19.220001,3.0350304 19.220001,28.592987 22.524002,28.592987 22.524002,30.758999 13.535995,30.758999 13.535995,28.592987 16.186996,28.592987 16.186996,3.0350304 5.0579987,3.0350304 4.272995,7.6480019 3.4069977,7.6480019 3.4069977,3.0350304z",
													 .ToolBarToolTip = "Insert a Text Element at this point",
													 .ToolBarItemVisibleAction = Function() Me.ShowContextTool("InsertText")})
		m_ContextMenuItems.Add(New ToolBarItem With {.ToolBarItemKey = "Paste",
													 .ToolBarDsc = "Paste",
													 .ButtonPath = "M13.733002,14.97998L13.733002,31.034973 24.858002,31.015015 24.858002,18.05603 21.765015,18.05603 21.765015,14.97998z M12.700012,14.018982L21.766998,14.018982 21.768005,14.02002 25.862,18.057007 25.862,31.97998 12.700012,32z M0,3.1329956L3.0320129,3.1329956C3.026001,3.1740112,3.019989,3.2139893,3.019989,3.2529907L3.019989,4.7509766C3.019989,5.585022,3.7000122,6.2670288,4.5320129,6.2670288L14.747986,6.2670288C15.584015,6.2670288,16.260986,5.585022,16.260986,4.7509766L16.260986,3.2529907C16.260986,3.2139893,16.251007,3.1760254,16.247986,3.1329956L19.278992,3.1329956 19.278992,13.424988 11.946991,13.424988 11.946991,24.89801 0,24.89801z M8.6929932,1.4130249L8.6929932,3.3850098 10.983002,3.3850098 10.983002,1.4130249z M8.0979919,0L11.497986,0C11.95401,0,12.317993,0.42498779,12.317993,0.94702148L12.317993,2.3049927 14.744995,2.3049927C15.265015,2.3049927,15.69101,2.7290039,15.69101,3.2520142L15.69101,4.75C15.69101,5.2730103,15.263,5.6970215,14.744995,5.6970215L4.5320129,5.6970215C4.0100098,5.6970215,3.5859985,5.2730103,3.5859985,4.75L3.5859985,3.2520142C3.5859985,2.7290039,4.0119934,2.3049927,4.5320129,2.3049927L7.2749939,2.3049927 7.2749939,0.94702148C7.2749939,0.42602539,7.6409912,0,8.0979919,0z",
													 .ToolBarToolTip = "Paste Element(s) from the Paste Buffer",
													 .ToolBarItemVisibleAction = Function() Me.ShowContextTool("Paste")})
		m_ContextMenuItems.Add(New ToolBarItem With {.ToolBarItemKey = "AddSubArea",
													 .ToolBarDsc = "Add new Sub Area",
													 .ButtonPath = "M26.000001,26.000999L32.000001,26.000999 32.000001,32.000999 26.000001,32.000999z M0,26.000999L6,26.000999 6,32.000999 0,32.000999z M12.00001,12L12.00001,20.000001 20.001021,20.000001 20.001021,12z M0,0.00099805132L6,0.00099805132 6,6.0009981 0,6.0009981z M26.000009,0.00099471335L32.00001,0.00099471335 32.00001,6.0009947 26.000009,6.0009947z M8.0010204,0L22.001021,0 22.001021,10 32.000009,10 32.000009,24.000001 30.00001,24.000001 30.00001,12 22.001021,12 22.001021,22.000001 12.00001,22.000001 12.00001,30.000001 24.000009,30.000001 24.000009,32.000001 10.00001,32.000001 10.00001,22.000001 0.0010204315,22.000001 0.0010204315,8.0000001 2.0010204,8.0000001 2.0010204,20.000001 10.00001,20.000001 10.00001,10 20.001021,10 20.001021,1.9999999 8.0010204,1.9999999z",
													 .ToolBarToolTip = "Add a new Sub Group to this Area",
													 .ToolBarItemVisibleAction = Function() Me.ShowContextTool("AddSubArea")})

		m_ContextMenuItems.Add(New ToolBarItem With {.ToolBarItemKey = "AddSubReport",
													 .ToolBarDsc = "Add Sub-Report",
													 .ButtonPath = "M12.00099,25.000015L20.00099,25.000015 20.00099,27.000015 12.00099,27.000015z M6.0009899,25.000015L6.0009899,27.000015 8.0009899,27.000015 8.0009899,25.000015z M5.0009899,23.000015L9.0009899,23.000015C9.55299,23.000015,10.00099,23.447014,10.00099,24.000015L10.00099,28.000015C10.00099,28.552015,9.55299,29.000015,9.0009899,29.000015L5.0009899,29.000015C4.4479899,29.000015,4.0009899,28.552015,4.0009899,28.000015L4.0009899,24.000015C4.0009899,23.447014,4.4479899,23.000015,5.0009899,23.000015z M12.00099,17.000015L20.00099,17.000015 20.00099,19.000015 12.00099,19.000015z M6.0009899,17.000015L6.0009899,19.000015 8.0009899,19.000015 8.0009899,17.000015z M5.0009899,15.000014L9.0009899,15.000014C9.55299,15.000014,10.00099,15.447015,10.00099,16.000015L10.00099,20.000015C10.00099,20.552015,9.55299,21.000015,9.0009899,21.000015L5.0009899,21.000015C4.4479899,21.000015,4.0009899,20.552015,4.0009899,20.000015L4.0009899,16.000015C4.0009899,15.447015,4.4479899,15.000014,5.0009899,15.000014z M4.0009899,11.000014L20.00099,11.000014 20.00099,13.000014 4.0009899,13.000014z M16.999937,3.4141335L16.999937,7.0000606 20.585865,7.0000606z M2,2L2,30 22,30 22,9.00002 15.999958,9.00002C15.446969,9.00002,14.999978,8.5530291,14.999978,8.0000401L14.999978,2z M1,0L16,0 16.016516,0.00081348419 16.051487,0.0013375282 16.082418,0.0040602684 16.099075,0.0048809052 16.109718,0.0064635277 16.123978,0.0077185631 16.189753,0.018364429 16.196381,0.019350052 16.206688,0.021934986 16.266376,0.036104202 16.278725,0.040002346 16.291271,0.043148994 16.31053,0.050042629 16.335701,0.057988644 16.36231,0.068576813 16.383102,0.076019287 16.394178,0.08125782 16.403385,0.08492136 16.458643,0.11174726 16.471231,0.11770153 16.489452,0.12862539 16.53266,0.15368891 16.542675,0.16053724 16.555016,0.16793633 16.57263,0.18102074 16.593664,0.19540405 16.615572,0.21291828 16.63381,0.22646523 16.643171,0.23498249 16.651857,0.24192667 16.697765,0.28465509 16.70697,0.29302979 23.70697,7.2930298 23.716757,7.3037863 23.758072,7.3483171 23.763729,7.355413 23.773535,7.3661904 23.790033,7.3884006 23.804594,7.4066615 23.815844,7.4231496 23.832064,7.4449844 23.841621,7.4609241 23.84631,7.4677949 23.862392,7.4955678 23.882298,7.5287681 23.899378,7.5648799 23.915077,7.5972571 23.917109,7.6023669 23.923981,7.6168976 23.933878,7.644547 23.942009,7.665 23.948036,7.6841044 23.956852,7.7087293 23.960899,7.7248716 23.963894,7.7343602 23.974722,7.7799821 23.98065,7.8036194 23.983027,7.8196015 23.992279,7.8767595 23.993374,7.889183 23.995119,7.9009242 23.996023,7.9192677 23.998661,7.949213 23.999168,7.9831204 24,8 24,31C24,31.55304,23.552979,32,23,32L1,32C0.44696045,32,0,31.55304,0,31L0,1C0,0.44702148,0.44696045,0,1,0z",
													 .ToolBarToolTip = "Add a new Sub-Report to this Area",
													 .ToolBarItemVisibleAction = Function() Me.ShowContextTool("AddSubReport")})

		m_ContextMenuItems.Add(New ToolBarItem With {.ToolBarItemKey = "SizeToFit",
													 .ToolBarDsc = "Size to Fit",
													 .ButtonPath = "M29.412018,25.180995L32,25.180995 32,31.816003 25.330994,31.816003 25.330994,29.060998 29.412018,29.060998z M0.022003174,25.163996L2.776001,25.163996 2.776001,29.245995 6.6560059,29.245995 6.6560059,31.833001 0.022003174,31.833001z M0,0.016998291L6.6690063,0.016998291 6.6690063,2.7709956 2.5870056,2.7709956 2.5870056,6.6520069 0,6.6520069z M25.343018,0L31.977997,0 31.977997,6.6690052 29.222992,6.6690052 29.222992,2.5870051 25.343018,2.5870051z",
													 .ToolBarToolTip = "Size the Sub Area to fit the contents",
													 .ToolBarItemVisibleAction = Function() Me.ShowContextTool("SizeToFit")})

		' m_ContextMenuItems is assigned at the start of this method, so the refresh sees the
		' complete list and sets the initial visibility.
		RefreshContextMenu()
	End Sub
	Private m_ContextMenuButtonCommand As Object
	Public ReadOnly Property ContextMenuButtonCommand As Object ' ICommand 
		Get
			' The command is created once through the resolved ICommandFactory and cached. Later
			' reads return the same instance.
			If m_ContextMenuButtonCommand Is Nothing Then
				Dim Factory As ICommandFactory
				Factory = Bootstrapper.Resolve(GetType(ICommandFactory))
				m_ContextMenuButtonCommand = Factory.CreateCommandInstance(AddressOf ContextMenuButtonCommandExecute, AddressOf ContextMenuButtonCommandCanExecute)
			End If
			Return m_ContextMenuButtonCommand
		End Get
	End Property
	Private Function ContextMenuButtonCommandCanExecute() As Boolean
		Return True

	End Function
	Private Sub ContextMenuButtonCommandExecute(ByVal Param As Object)
	End Sub

	''' <summary>
	''' Decides whether a context menu tool applies to the current selection. Hide needs every
	''' selected element visible, Show needs every one hidden, and an empty selection passes both.
	''' InsertText, AddSubArea, AddSubReport and SizeToFit need a selection made only of sub areas.
	''' Copy and Paste always return False. Visibility is evaluated with no evaluation instance and
	''' no data row.
	''' </summary>
	Public Function ShowContextTool(ToolBarItemKey As String) As Boolean
		Dim ShowTool As Boolean = False
		Select Case ToolBarItemKey
			Case "Hide"
				ShowTool = True
				For Each ReportElement As ReportElement In Me.SelectedObjects
					If Not ReportElement.Visible(Nothing, Nothing) Then
						ShowTool = False
						Exit For
					End If
				Next
			Case "Show"
				ShowTool = True
				For Each ReportElement As ReportElement In Me.SelectedObjects
					If ReportElement.Visible(Nothing, Nothing) Then
						ShowTool = False
						Exit For
					End If
				Next
			Case "Delete"
				ShowTool = True
				' For any selection that is not made only of sub areas, including an empty one,
				' Exit Select leaves ShowTool True.
				If Not Me.SelectedObjectsCommonClassType Is GetType(SubArea) Then Exit Select
				ShowTool = False
				' A sub area may be deleted only when it is selected alone and its parent area has
				' more than one sub area. For example, one selected sub area in an area with 3
				' gives True; in an area with 1, or with two sub areas selected, it gives False.
				' The casts rely on the common type check above.
				If Me.SelectedObjects.Count = 1 AndAlso CType(CType(Me.SelectedObjects(0), SubArea).Parent, AreaBase).SubAreas.Count > 1 Then ShowTool = True
			Case "Copy"
			Case "InsertText"
				If Not Me.SelectedObjectsCommonClassType Is GetType(SubArea) Then Exit Select
				ShowTool = True
			Case "Paste"
			Case "AddSubArea"
				If Not Me.SelectedObjectsCommonClassType Is GetType(SubArea) Then Exit Select
				ShowTool = True
			Case "AddSubReport"
				If Not Me.SelectedObjectsCommonClassType Is GetType(SubArea) Then Exit Select
				ShowTool = True
			Case "SizeToFit"
				If Not Me.SelectedObjectsCommonClassType Is GetType(SubArea) Then Exit Select
				ShowTool = True
		End Select
		Return ShowTool
	End Function

	''' <summary>
	''' Does nothing until the menu has been built. After that it re-evaluates each item's
	''' visibility and tooltip, then raises the filtered list so the view rebuilds.
	''' </summary>
	Public Sub RefreshContextMenu()
		If Not Me.m_ContextMenuItems Is Nothing Then
			For Each button As ToolBarItem In Me.m_ContextMenuItems
				button.SetVisibility()
				button.SetTooltip()
			Next
			Me.RaisePropertyChanged("ContextMenuItemsFiltered")
		End If
	End Sub

	Private m_DesignExplorerClickCommand As Object
	Public ReadOnly Property DesignExplorerClickCommand As Object ' ICommand 
		Get
			' Created lazily once through the command factory, like the other command properties.
			If m_DesignExplorerClickCommand Is Nothing Then
				Dim Factory As ICommandFactory
				Factory = Bootstrapper.Resolve(GetType(ICommandFactory))
				m_DesignExplorerClickCommand = Factory.CreateCommandInstance(AddressOf DesignExplorerClickCommandExecute, AddressOf DesignExplorerClickCommandCanExecute)
			End If
			Return m_DesignExplorerClickCommand
		End Get
	End Property
	Private Function DesignExplorerClickCommandCanExecute() As Boolean
		Return True

	End Function
	Private Sub DesignExplorerClickCommandExecute(ByVal Param As Object)
	End Sub

	Private m_MouseCommand As Object
	Public ReadOnly Property MouseCommand As Object ' ICommand 
		Get
			' Created lazily once through the command factory and cached for later reads.
			If m_MouseCommand Is Nothing Then
				Dim Factory As ICommandFactory
				Factory = Bootstrapper.Resolve(GetType(ICommandFactory))
				m_MouseCommand = Factory.CreateCommandInstance(AddressOf MouseCommandExecute, AddressOf MouseCommandCanExecute)
			End If
			Return m_MouseCommand
		End Get
	End Property
	Private Function MouseCommandCanExecute() As Boolean
		Return True

	End Function
	Private Sub MouseCommandExecute(ByVal Param As Object)
	End Sub
#End Region

	''' <summary>
	''' Clears each element's Selected flag before emptying the list, so no element stays marked as
	''' selected after it leaves the selection.
	''' </summary>
	Private Sub ClearSelectedObjects()
		For Each ReportElement As ReportElement In Me.SelectedObjects
			ReportElement.Selected = False
		Next
		Me.SelectedObjects.Clear()
	End Sub

	''' <summary>
	''' Puts the candidate element into a category with the same ordered checks as
	''' SelectedObjectsCommonClassType. It returns True only when that category equals the
	''' selection's common category. An empty or mixed selection gives False. For example, a
	''' rectangle deriving directly from BasicShape matches a selection made only of such shapes.
	''' </summary>
	Private Function SelectedSameBaseType(ByVal ReportElement As ReportElement) As Boolean
		Dim SelectedClassType As Type = Me.SelectedObjectsCommonClassType
		If SelectedClassType Is Nothing Then GoTo NotSameType
		Dim ReportElementBaseType As Type = Nothing
		ReportElementBaseType = GetType(BaseField)
		If ReportElement.GetType.BaseType IsNot ReportElementBaseType Then ReportElementBaseType = Nothing
		If ReportElementBaseType Is Nothing Then
			ReportElementBaseType = GetType(BasicShape)
			If ReportElement.GetType.BaseType IsNot ReportElementBaseType Then ReportElementBaseType = Nothing
		End If
		If ReportElementBaseType Is Nothing Then
			ReportElementBaseType = GetType(BaseImage)
			If ReportElement.GetType.BaseType IsNot ReportElementBaseType Then ReportElementBaseType = Nothing
		End If
		If ReportElementBaseType Is Nothing Then
			ReportElementBaseType = GetType(SubArea)
			If ReportElement.GetType IsNot ReportElementBaseType Then ReportElementBaseType = Nothing
		End If

		If ReportElementBaseType Is SelectedClassType Then
			Return True
		Else
			GoTo NotSameType
		End If
NotSameType:
		Return False
	End Function

#Region "Menu functions"
	Private Sub SaveState()
	End Sub
#End Region

#Region "File Functions"
	''' <summary>
	''' Reads only the root element. Roots named "report" or "template", in any case, both load into
	''' a new InsightReport through ReportSerialiser.ReadReportAttributes; any other root throws.
	''' DesignFileName is cleared first, because the design now comes from a stream rather than a
	''' file.
	''' </summary>
	Public Sub OpenDesign(ByVal DefinitionStream As Stream)
		Me.DesignFileName = ""
		Dim ReportSerialiser As ReportSerialiser
		Dim xmlr As XmlReader
		Dim xmlReaderSettings As XmlReaderSettings

		xmlReaderSettings = New XmlReaderSettings
		' Fragment conformance lets the reader accept content without a single document wrapper.
		' MoveToContent then skips to the first element, which is the only one inspected.
		xmlReaderSettings.ConformanceLevel = ConformanceLevel.Fragment
		xmlReaderSettings.IgnoreWhitespace = True
		xmlReaderSettings.IgnoreComments = True

		' Rewinding requires a seekable stream, and a stream that is not seekable throws
		' NotSupportedException here. This also lets a stream that was read before be loaded
		' again.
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

	Public Function GetPublishData(ByVal PublishContactID As Guid) As Object
		Return Nothing
	End Function
#End Region

	''' <summary>
	''' The parent workspace must be set before generation, because GenerateReport and CompileReport
	''' read its data source, filter and record count.
	''' </summary>
	Public Sub New(ByVal InsightWorkspaceDataViewModel As InsightWorkspaceDataViewModel)
		Me.ParentInsightWorkspaceDataViewModel = InsightWorkspaceDataViewModel
		Me.ListOfPrevValues = New Dictionary(Of Integer, Dictionary(Of String, String))
	End Sub

#Region "Render Functions"
	''' <summary>
	''' Marks the document Rendering before the work starts, so an HTMLString read during rendering
	''' returns the placeholder instead of starting another render. It then stores the result, marks
	''' it Rendered, and raises HTMLString so bindings fetch the cached HTML.
	''' </summary>
	Private Sub RenderHTMLString()
		Dim InsightDocumentData As InsightDocumentData = Me.InsightDocumentDataList(Me.CurrentInsightDocumentDataIDX)
		InsightDocumentData.RenderStage = InsightDocumentData.RenderStageEnum.Rendering
		InsightDocumentData.HTMLString = Me.RenderInsightDocumentData(InsightDocumentData)
		InsightDocumentData.RenderStage = InsightDocumentData.RenderStageEnum.Rendered
		Me.RaisePropertyChanged("HTMLString")
	End Sub
	''' <summary>
	''' Wraps every page of the document, in page order, in one HTML page. The print style sets
	''' automatic page size and zero margins, so the page geometry drawn by layout is not shifted
	''' when printed.
	''' </summary>
	Private Function RenderInsightDocumentData(ByVal InsightDocumentData As InsightDocumentData) As String
		Dim sbHTML As New Text.StringBuilder
		sbHTML.AppendLine("<!DOCTYPE html>")
		sbHTML.AppendLine("<html>")
		sbHTML.AppendLine("<head>")
		sbHTML.AppendLine(vbTab & "<meta http-equiv=""X-UA-Compatible"" content=""IE=10"" />")
		sbHTML.AppendLine(vbTab & "<style type=""text/css"" media=""print"">")
		sbHTML.AppendLine(vbTab & vbTab & "@page { size: auto; margin: 0mm; }")
		sbHTML.AppendLine(vbTab & vbTab & "html {margin: 0px; }")
		sbHTML.AppendLine(vbTab & vbTab & "body { margin: 0px; }")
		sbHTML.AppendLine(vbTab & "</style>")
		sbHTML.AppendLine("</head>")

		sbHTML.AppendLine("<body>")
		For Each InsightRenderPage As InsightRenderPage In InsightDocumentData.InsightRenderDocument.Pages
			Dim sTemp As String = Me.RenderPageAsSVG(InsightDocumentData, InsightRenderPage)
			sbHTML.AppendLine(sTemp)
		Next
		sbHTML.AppendLine("</body>")
		sbHTML.AppendLine("</html>")
		Return sbHTML.ToString
	End Function

	''' <summary>
	''' Alternative renderer that emits a canvas and an inline script for each page. The canvas id
	''' joins "PageCanvas" and the page number, and only labels with text are drawn.
	''' </summary>
	Private Function RenderPageAsCanvas(ByVal InsightDocumentData As InsightDocumentData, ByVal InsightRenderPage As InsightRenderPage) As String
		Dim sbHTML As New Text.StringBuilder
		sbHTML.AppendLine(vbTab & "<div style=""page-break-after: always;"">")
		sbHTML.AppendLine(vbTab & vbTab & "<canvas id=""PageCanvas" & InsightRenderPage.PageNo & """ width=""" & InsightRenderPage.Width & """ height=""" & InsightRenderPage.Height & """ style=""border: 1px solid #d3d3d3;"">")
		sbHTML.AppendLine(vbTab & vbTab & vbTab & "Your browser does not support the HTML5 canvas tag.")
		sbHTML.AppendLine(vbTab & vbTab & "</canvas>")

		sbHTML.AppendLine(vbTab & vbTab & "<script>")
		sbHTML.AppendLine(vbTab & vbTab & vbTab & "var c = document.getElementById(""PageCanvas" & InsightRenderPage.PageNo & """);")
		sbHTML.AppendLine(vbTab & vbTab & vbTab & "var ctx = c.getContext(""2d"");")


		For Each InsightRenderObject As InsightRenderObject In InsightRenderPage.Children
			If TypeOf (InsightRenderObject) Is InsightRenderLabel Then
				Dim DisplayObject As InsightRenderLabel = InsightRenderObject
				If Not DisplayObject.Text Is Nothing Then
					Dim Font As String = Me.CanvasGetFont(DisplayObject.FontFamilyName, DisplayObject.FontSize, DisplayObject.FontStyle, DisplayObject.FontWeight)
					sbHTML.AppendLine(vbTab & vbTab & vbTab & "ctx.font = """ & Font & """;")
					' Right and Centre map to canvas alignments. Every other alignment becomes
					' left.
					If DisplayObject.TextAlignment = TortenixCoreEnums.TextAlignmentEnum.Right Then
						sbHTML.AppendLine(vbTab & vbTab & vbTab & "ctx.textAlign = ""right"";")
					ElseIf DisplayObject.TextAlignment = TortenixCoreEnums.TextAlignmentEnum.Centre Then
						sbHTML.AppendLine(vbTab & vbTab & vbTab & "ctx.textAlign = ""center"";")
					Else
						sbHTML.AppendLine(vbTab & vbTab & vbTab & "ctx.textAlign = ""left"";")
					End If
					sbHTML.AppendLine(vbTab & vbTab & vbTab & "ctx.fillStyle = """ & DisplayObject.Foreground & """;")
					' JavaScriptStringEncode escapes quotes and backslashes, so label text cannot
					' end the script's string literal early. Left and Top are passed as the x and
					' y of fillText.
					sbHTML.AppendLine(vbTab & vbTab & vbTab & "ctx.fillText(""" & System.Web.HttpUtility.JavaScriptStringEncode(DisplayObject.Text) & """, " & DisplayObject.Left & ", " & DisplayObject.Top & ");")
				End If
			ElseIf TypeOf (InsightRenderObject) Is InsightRenderPageNo Then
				Dim DisplayObject As InsightRenderPageNo = InsightRenderObject
			ElseIf TypeOf (InsightRenderObject) Is InsightRenderRectangle Then
				Dim DisplayObject As InsightRenderRectangle = InsightRenderObject
			ElseIf TypeOf (InsightRenderObject) Is InsightRenderImage Then
				Dim DisplayObject As InsightRenderImage = InsightRenderObject
			End If
		Next

		sbHTML.AppendLine(vbTab & vbTab & "</script>")
		sbHTML.AppendLine(vbTab & "</div>")
		Return sbHTML.ToString
	End Function

	''' <summary>
	''' Each page is a div with page-break-after, so printing puts every page on its own sheet. The
	''' svg is sized to the page's width and height, and only labels with text produce output.
	''' </summary>
	Private Function RenderPageAsSVG(ByVal InsightDocumentData As InsightDocumentData, ByVal InsightRenderPage As InsightRenderPage) As String
		Dim sbHTML As New Text.StringBuilder
		sbHTML.AppendLine(vbTab & "<div style=""page-break-after: always;"">")
		sbHTML.AppendLine(vbTab & vbTab & "<svg width=""" & InsightRenderPage.Width & """ height=""" & InsightRenderPage.Height & """>")
		For Each InsightRenderObject As InsightRenderObject In InsightRenderPage.Children
			If TypeOf (InsightRenderObject) Is InsightRenderLabel Then
				Dim DisplayObject As InsightRenderLabel = InsightRenderObject
				If Not DisplayObject.Text Is Nothing Then
					Dim TextStyle As String = Me.SVGGetTextStyle(DisplayObject.FontFamilyName, DisplayObject.FontSize, DisplayObject.FontStyle, DisplayObject.FontWeight, DisplayObject.Foreground, DisplayObject.TextDecoration)
					' HtmlEncode keeps characters such as < and & in label text from being read as
					' markup. In SVG, the y attribute of a text element sets the baseline
					' position.
					sbHTML.AppendLine(vbTab & vbTab & vbTab & "<text x=""" & DisplayObject.Left & """ y=""" & DisplayObject.Top & """ " & TextStyle & ">" & System.Net.WebUtility.HtmlEncode(DisplayObject.Text) & "</text>")
				End If
			ElseIf TypeOf (InsightRenderObject) Is InsightRenderPageNo Then
				Dim DisplayObject As InsightRenderPageNo = InsightRenderObject
			ElseIf TypeOf (InsightRenderObject) Is InsightRenderRectangle Then
				Dim DisplayObject As InsightRenderRectangle = InsightRenderObject
			ElseIf TypeOf (InsightRenderObject) Is InsightRenderImage Then
				Dim DisplayObject As InsightRenderImage = InsightRenderObject
			End If
		Next
		sbHTML.AppendLine(vbTab & vbTab & vbTab & "Your browser does not support the HTML5 canvas tag.")
		sbHTML.AppendLine(vbTab & vbTab & "</svg>")
		sbHTML.AppendLine(vbTab & "</div>")
		Return sbHTML.ToString
	End Function
#End Region

	''' <summary>
	''' Prepares a template run: resets Abort and clones the design as a template without processing
	''' any data. CType throws InvalidCastException when the design is not an InsightReportTemplate.
	''' </summary>
	Public Function GenerateTemplate() As Boolean
		Me.Abort = False
		Me.m_Report = New InsightReport(CType(Me.Design, InsightReportTemplate))
		Return True
	End Function

	''' <summary>
	''' Runs generation using the workspace's data source and filter, then lays out pages only when
	''' generation reports success. As an Async Sub, its exceptions cannot be caught by the caller.
	''' CreatePages runs after the await in whatever context the call started in.
	''' </summary>
	Private Async Sub GenerateReport()
		If Await Me.GenerateReportAsync(Me.ParentInsightWorkspaceDataViewModel.Datasource, Me.ParentInsightWorkspaceDataViewModel.Filter) Then
			Me.CreatePages(Me.ParentInsightWorkspaceDataViewModel.RecordCount)
		End If
	End Sub

	''' <summary>
	''' Steps: compile, clone the design into a new report, pass this object into the compiled
	''' evaluation instance, build a filtered and sorted view, and process the rows on a thread pool
	''' thread. Returns False when compilation fails, after the errors are shown, or when the run is
	''' aborted.
	''' </summary>
	Public Async Function GenerateReportAsync(ByVal DataSource As DataSet, ByVal Filter As String) As Task(Of Boolean)
		Me.Abort = False
		If Not Me.CompileReport() Then Return False
		Me.m_Report = New InsightReport(CType(Me.Design, InsightReport))
		' Sets the compiled instance's __ReportDocumentClassInstance property to this view model
		' by reflection, so the generated evaluation code can reach this object.
		Me.Report.EvaluateClassInstance.GetType().GetProperty("__ReportDocumentClassInstance").SetValue(Me.Report.EvaluateClassInstance, Me, Nothing)
		' Only the data source's first table drives the main report. The design's sort order is
		' applied together with the workspace filter.
		Dim ReportDataView As New DataView(DataSource.Tables(0), Filter, Me.Design.GetSortOrder, DataViewRowState.CurrentRows)
		' The view needs at least one row after filtering, because the first and last rows are
		' read by index here and an empty view throws before processing starts.
		Me.m_Report.Header.DataRow = ReportDataView(0).Row
		Me.m_Report.Footer.DataRow = ReportDataView(ReportDataView.Count - 1).Row
		' Row processing runs on the thread pool through Task.Run. ConfigureAwait(False) means the
		' rest of this method does not need the original context.
		Return Await Task.Run(Function() Me.ProcessDataRecords(Me.Report, Me.Design, ReportDataView)).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Builds the generated report tree from the rows of a view; subreports call it recursively
	''' too. Without bands, each row gets a detail cloned from the design's first detail. With
	''' bands, each row goes down the band chain through ProcessBandValueChanged. Returns False only
	''' when Abort is set, and True otherwise, including for an empty view.
	''' </summary>
	Private Function ProcessDataRecords(ByVal ReportGenerated As InsightReportBase, ByVal ReportDesign As InsightReportBase, ByVal DataView As DataView) As Boolean
		Dim iDataRecords As Integer = 0
		If ReportDesign.ChildBands.Count = 0 Then
			'No Bands, so just create the detail records
			Dim drReportLine As DataRowView = Nothing
			For Each drReportLine In DataView
				iDataRecords += 1
				' Count is used as a Boolean, so this is true when the design has any detail. Only
				' Details(0) is used as the template.
				If ReportDesign.Details.Count Then
					Dim newDetail As New Detail(ReportGenerated)
					ReportDesign.Details(0).Clone(newDetail)
					ReportGenerated.Details.Add(newDetail)
					newDetail.DataRow = drReportLine.Row
					EvaluateAreaFields(newDetail, drReportLine.Row, ReportStageEnum.GenerateReport)
				End If
				If Me.Abort Then Return False
			Next
			' A nonzero row count means drReportLine still holds the last row, because the loop
			' variable is declared outside the loop. The footer is evaluated with the last row and
			' the header with the first.
			If iDataRecords Then
				ReportGenerated.Footer.DataRow = drReportLine.Row
				EvaluateAreaFields(ReportGenerated.Footer, drReportLine.Row, ReportStageEnum.GenerateReport)
				ReportGenerated.Header.DataRow = DataView(0).Row
				EvaluateAreaFields(ReportGenerated.Header, DataView(0).Row, ReportStageEnum.GenerateReport)
			End If
		Else
			Dim FirstBand As Band = Nothing
			' Only the first top-level band starts the chain. ProcessBandValueChanged also follows
			' ChildBands(0) at each level, so grouping runs along a single chain of bands.
			FirstBand = ReportDesign.ChildBands(0)
			Dim drReportLine As DataRowView = Nothing
			Dim LastDataRow As DataRow = Nothing
			For Each drReportLine In DataView
				iDataRecords += 1
				' The previous row is passed so that, when a group breaks, the group that is
				' closing is summarised with its own last row.
				ProcessBandValueChanged(FirstBand, ReportGenerated, drReportLine.Row, LastDataRow, False)
				LastDataRow = drReportLine.Row
				If Me.Abort Then Return False
			Next
			If iDataRecords Then
				' After the last row, every still-open segment along the chain gets the last row
				' and is evaluated, starting from the outermost band's current segment.
				EvaluateLastBands(FirstBand.ReportBand, drReportLine.Row)
				EvaluateAreaFields(ReportGenerated.Header, DataView(0).Row, ReportStageEnum.GenerateReport)
				ReportGenerated.Header.DataRow = DataView(0).Row
				EvaluateAreaFields(ReportGenerated.Footer, DataView(0).Row, ReportStageEnum.GenerateReport)
			End If
			'Cleanup routine only

			FirstBand = ReportDesign.ChildBands(0)
			Do While Not FirstBand Is Nothing
				FirstBand.ReportBand = Nothing
				If Not FirstBand.ChildBands.Count = 0 Then
					FirstBand = FirstBand.ChildBands(0)
				Else
					FirstBand = Nothing
				End If
			Loop
			' Missing-column messages gathered during band processing are shown here, once per
			' key, on the background thread that runs this method.
			If Not ListOfErrors.Count = 0 Then
				For Each ErrorName As String In ListOfErrors.Keys
					DisplayErrorMessage(ListOfErrors.Item(ErrorName), "Produce Report", True)
				Next
			End If
		End If
		Return True
	End Function
	''' <summary>
	''' Recurses to the last child before it updates the current level, so the innermost open
	''' segment is finalised before its parents. Each level's header and footer get the last row and
	''' are evaluated. For example, with Region above Customer, the final Customer segment is
	''' updated before the final Region segment.
	''' </summary>
	Private Sub EvaluateLastBands(ByVal ParentBand As SegmentBase, ByVal DataRow As DataRow)
		'Set all the underlying bands to the last value
		If Not ParentBand.ChildBands.Count = 0 Then EvaluateLastBands(ParentBand.ChildBands(ParentBand.ChildBands.Count - 1), DataRow)
		ParentBand.Header.DataRow = DataRow
		ParentBand.Footer.DataRow = DataRow
		EvaluateAreaFields(ParentBand.Header, DataRow, ReportStageEnum.GenerateReport)
		EvaluateAreaFields(ParentBand.Footer, DataRow, ReportStageEnum.GenerateReport)
	End Sub

	''' <summary>
	''' Compiles the design against the workspace data source. On any exception it shows every
	''' collected diagnostic, one per line, or, when there are none, the exception message, and
	''' returns False.
	''' </summary>
	Private Function CompileReport() As Boolean
		Dim InsightReportCompiler As InsightCompiler = New InsightCompiler()
		Try
			InsightReportCompiler.CompileRoslyn(Me.ParentInsightWorkspaceDataViewModel.Datasource, CType(Me.Design, InsightReport))
			Return True
		Catch ex As Exception
			If InsightReportCompiler.CompilerErrors.Count Then
				Dim ErrorMessage As String = ""
				For Each Diag As Microsoft.CodeAnalysis.Diagnostic In InsightReportCompiler.CompilerErrors
					ErrorMessage = ErrorMessage & Diag.GetMessage & vbCrLf
				Next
				BaseViewModel.DisplayErrorMessage("Compiling Report", ErrorMessage, True)
			Else
				BaseViewModel.DisplayErrorMessage("Compiling Report", ex.Message, True)
			End If
			Return False
		End Try
	End Function

	''' <summary>
	''' Decides whether the current row starts a new generated segment for this design band, then
	''' adds the row's detail and recurses into the first child band. For example, with Region
	''' values A, A, B: row 1 creates segment A, because ReportBand is Nothing; row 2 matches A and
	''' only adds a detail; row 3 differs, so A's header and footer are evaluated with row 2 and
	''' segment B is created.
	''' </summary>
	Private Sub ProcessBandValueChanged(ByVal DesignBand As Band, ByVal ParentBand As SegmentBase, ByVal drReportLine As DataRow, ByVal PrevDataItem As DataRow, ByVal ForceSummary As Boolean)
		Dim BreakRequired As Boolean = False
		If DesignBand.ReportBand Is Nothing Then
			'This band is being processed for the first time.
			BreakRequired = True
		Else
			' A break happens when section-per-record is on or the band value changed, and GroupBy
			' agrees for the previous row. A break also happens when a parent band just broke and
			' passed ForceSummary. Equals compares boxed values by value.
			If (((TypeOf DesignBand Is Band) AndAlso
							(Me.Design.asReport.SectionPerRecord OrElse
								Not Equals(DesignBand.BandValue, drReportLine(DesignBand.BandDataColumn))) AndAlso
							DesignBand.GroupBy(DesignBand.Report.EvaluateClassInstance, PrevDataItem)) Or
						ForceSummary) Then
				BreakRequired = True
				' The segment being closed has its header and footer evaluated against the
				' previous row, so its totals cover only the rows that belonged to it.
				Dim SummaryBand As Band = DesignBand.ReportBand
				EvaluateAreaFields(SummaryBand.Header, PrevDataItem, ReportStageEnum.GenerateReport)
				EvaluateAreaFields(SummaryBand.Footer, PrevDataItem, ReportStageEnum.GenerateReport)
				SummaryBand.Header.DataRow = PrevDataItem
				SummaryBand.Footer.DataRow = PrevDataItem
			Else
				BreakRequired = False
			End If
		End If

		If BreakRequired Then
			' The new segment is cloned from the design band. The column name is copied so later
			' rows can be compared against this segment's value.
			Dim Segment As Band = New Band("", ParentBand)
			DesignBand.Clone(Segment)
			Segment.BandDataColumn = DesignBand.BandDataColumn

			If TypeOf DesignBand Is Band Then
				' An empty column name gives an empty band value. Otherwise the current row's
				' value for that column is stored.
				If Segment.BandDataColumn = "" Then
					Segment.BandValue = ""
				Else
					Segment.BandValue = drReportLine(Segment.BandDataColumn)
				End If

				Try
					' The section description comes from the description setting: with braces it
					' is expanded as a template, otherwise the named column is read. Without that
					' setting the section column's value is used, else "". Any exception, such as
					' a missing column, leaves "".
					If Not Me.Report.SectionBandDescriptionColumn = "" Then
						If Report.SectionBandDescriptionColumn.IndexOf("{") >= 0 Then
							Segment.SectionBandDescriptionColumnValue = GetEmbeddedValues(Report, Segment, Me.Report.SectionBandDescriptionColumn, drReportLine)
						Else
							Segment.SectionBandDescriptionColumnValue = drReportLine(Report.SectionBandDescriptionColumn)
						End If
					ElseIf Not Me.Report.SectionBandColumn = "" Then
						Segment.SectionBandDescriptionColumnValue = drReportLine(Report.SectionBandColumn)
					Else
						Segment.SectionBandDescriptionColumnValue = ""
					End If
				Catch ex As Exception
					Segment.SectionBandDescriptionColumnValue = ""
				End Try

				' Publish values are captured only for reports. For each of the three columns, an
				' empty setting or a DBNull value gives an empty result. A column missing from the
				' data records one error under a fixed key and leaves the segment's value
				' unassigned.
				If DesignBand.Report.isReport Then
					Segment.DataObject = drReportLine
					Try
						If Me.Report.PublishContactIDColumn = "" Then
							Segment.PublishContactIDValue = Guid.Empty
						ElseIf Not drReportLine.Table.Columns.Contains(Me.Report.PublishContactIDColumn) Then
							If Not Me.ListOfErrors.ContainsKey("PublishContactIDColumn_Missing") Then
								Me.ListOfErrors.Add("PublishContactIDColumn_Missing", $"The publish contact ID column {Me.Report.PublishContactIDColumn} does not exist in the data source")
							End If
						ElseIf drReportLine(Me.Report.PublishContactIDColumn) Is DBNull.Value Then
							Segment.PublishContactIDValue = Guid.Empty
						Else
							' A value that Guid.Parse cannot read lands in the Catch below and
							' becomes Guid.Empty.
							Segment.PublishContactIDValue = Guid.Parse(drReportLine(Me.Report.PublishContactIDColumn))
						End If
					Catch ex As Exception
						Segment.PublishContactIDValue = Guid.Empty
					End Try

					Try
						If Me.Report.PublishEmailColumn = "" Then
							Segment.PublishEmailColumnValue = ""
						ElseIf Not drReportLine.Table.Columns.Contains(Me.Report.PublishEmailColumn) Then
							If Not Me.ListOfErrors.ContainsKey("PublishEmailColumn_Missing") Then
								Me.ListOfErrors.Add("PublishEmailColumn_Missing", $"The publish contact Email column {Me.Report.PublishEmailColumn} does not exist in the dataset")
							End If
						ElseIf drReportLine(Me.Report.PublishEmailColumn) Is DBNull.Value Then
							Segment.PublishEmailColumnValue = ""
						Else
							Segment.PublishEmailColumnValue = drReportLine(Me.Report.PublishEmailColumn)
						End If
					Catch ex As Exception
						Segment.PublishEmailColumnValue = ""
					End Try

					Try
						If Me.Report.PublishSMSColumn = "" Then
							Segment.PublishSMSColumnValue = ""
						ElseIf Not drReportLine.Table.Columns.Contains(Me.Report.PublishSMSColumn) Then
							If Not Me.ListOfErrors.ContainsKey("PublishSMSColumn_Missing") Then
								Me.ListOfErrors.Add("PublishSMSColumn_Missing", $"The publish contact SMS column {Me.Report.PublishSMSColumn} does not exist in the datasource")
							End If
						ElseIf drReportLine(Me.Report.PublishSMSColumn) Is DBNull.Value Then
							Segment.PublishSMSColumnValue = ""
						Else
							Segment.PublishSMSColumnValue = drReportLine(Me.Report.PublishSMSColumn)
						End If
					Catch ex As Exception
						Segment.PublishSMSColumnValue = ""
					End Try
				End If
			End If
			ParentBand.AddBand(Segment)
			' ForceSummary is passed ByVal, so setting it here affects only the recursive call
			' below: every child band also starts a new segment under the new parent.
			ForceSummary = True
			' Later rows and the child recursion attach their details to this segment through
			' DesignBand.ReportBand.
			DesignBand.ReportBand = Segment
		End If

		' The design band's value is updated on every row, not only on a break, so the next row is
		' compared with the value of the row just before it.
		If TypeOf DesignBand Is Band Then
			If DesignBand.BandDataColumn = "" Then
				DesignBand.BandValue = ""
			Else
				DesignBand.BandValue = drReportLine(DesignBand.BandDataColumn)
			End If
		End If
		' The detail is added to DesignBand.ReportBand, which after a break is the segment just
		' created.
		If DesignBand.Details.Count Then
			Dim newDetail As New Detail(DesignBand.ReportBand)
			DesignBand.Details(0).Clone(newDetail)
			DesignBand.ReportBand.Details.Add(newDetail)
			newDetail.DataRow = drReportLine
			EvaluateAreaFields(newDetail, drReportLine, ReportStageEnum.GenerateReport)
		End If
		' Only ChildBands(0) is followed. The current generated segment becomes the parent for the
		' next level.
		If Not DesignBand.ChildBands.Count = 0 Then ProcessBandValueChanged(DesignBand.ChildBands(0), DesignBand.ReportBand, drReportLine, PrevDataItem, ForceSummary)
	End Sub

#Region "Create Pages"
	''' <summary>
	''' Chooses the section band level, meaning the level at which each new render document starts.
	''' Level 1 is the report itself and level 2 the first band. No section column or no bands gives
	''' level 1 and one document; "__SectionNo" gives level 2. Otherwise the first-child chain is
	''' walked: with Region then Customer and section column "customer", Region counts as 2 and
	''' Customer as 3, so each Customer segment becomes its own document.
	''' </summary>
	Protected Friend Function CreatePages(ByVal MasterRecords As Integer) As Boolean
		Dim MasterRecordCount As Integer
		Dim NewPageReq As Boolean
		Dim InsightRenderDocument As InsightRenderDocument = Nothing
		Dim InsightRenderPage As InsightRenderPage = Nothing
		Dim SectionBandFound As Boolean
		Me.SectionNo = 0
		Me.PageNo = 0
		Me.ShapeDrawings = New List(Of ShapeDrawing)
		Me.ProcessedCount = 0
		MasterRecordCount = 0
		NewPageReq = True
		If Me.Design.isReport() Then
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
				If LoopBand.BandDataColumn.ToLower = Me.Design.asReport.SectionBandColumn.ToLower Then
					SectionBandFound = True
					Exit Do
				End If
				If LoopBand.ChildBands.Count = 0 Then
					' Reaching the end of the chain without a match sets the level back to 1, so
					' the whole report becomes one document, and the warning below is shown.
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
		' Layout starts at level 1 from the generated report, with no document or page yet and a
		' new page pending. MasterRecordCount is passed ByRef and serves as the running vertical
		' position.
		Me.ProcessDetailBands(MasterRecords, 1, Report, MasterRecordCount, 0, InsightRenderDocument, InsightRenderPage, NewPageReq, False, Nothing)
		' NewPage advanced PageNo as a running page counter. Resetting it makes it the viewer's
		' zero-based page index again.
		Me.PageNo = 0
		' When the first document was added during layout, its index was already set to 0 there,
		' so in that case this assignment changes nothing and raises no notification.
		Me.CurrentInsightDocumentDataIDX = 0
		Return True
	End Function

	''' <summary>
	''' Lays out one generated segment at the given level, then its header, details, child bands and
	''' footer in that order. The vertical position, document, page and pending-new-page flag are
	''' ByRef and shared by the whole recursion. Nothing is drawn until a document exists, so
	''' segments above the section level are laid out only through their children, apart from the
	''' report header that is repeated for each section.
	''' </summary>
	Private Sub ProcessDetailBands(ByVal MasterRecords As Integer, ByVal Level As Integer, ByVal Segment As SegmentBase, ByRef vPagePosition As Integer, ByVal hPagePosition As Integer, ByRef InsightRenderDocument As InsightRenderDocument, ByRef InsightRenderPage As InsightRenderPage, ByRef NewPageReq As Boolean, ByVal inSubreport As Boolean, ByVal ParentSubArea As SubArea)
		Dim hStartPostion As Integer = hPagePosition
		Dim DrawnShapes As New List(Of ShapeDrawing)
		' At the section level a new document is started, and its first page number continues on
		' from the previous one. For example, a previous document starting at 1 with 3 pages gives
		' FirstPageNo 4.
		If Level = Me.Design.asReport.SectionBandLevel Then
			Dim PageNo As Integer
			If Not InsightRenderDocument Is Nothing Then
				PageNo = InsightRenderDocument.FirstPageNo + InsightRenderDocument.Pages.Count
			Else
				PageNo = 1
			End If
			InsightRenderDocument = New InsightRenderDocument() With {
			.ReportSourceDescription = Me.Design.asReport.ReportSource & " " & Me.Design.Name & " V" & Me.Design.VersionMajor & "." & Me.Design.VersionMinor, .FirstPageNo = PageNo}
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
				' A band flagged NewPage always starts on a fresh page.
				If CType(Segment, Band).NewPage Then NewPageReq = True
			End If
			' With a section column set, the report header is repeated at the top of every section
			' document.
			If Not Me.Design.asReport.SectionBandColumn = "" AndAlso Level = Me.Design.asReport.SectionBandLevel Then
				If Me.Report.Header.Visible(Me.Report.EvaluateClassInstance, Me.Report.Header.DataRow) Then
					AddReportArea(False, NewPageReq, Level, Me.Report.Header, vPagePosition, hPagePosition, InsightRenderPage, InsightRenderDocument, inSubreport, ParentSubArea)
				End If
			End If
			If Level > Me.Design.asReport.SectionBandLevel Then
				If (TypeOf Segment Is Band) Then
					If CType(Segment, Band).KeepTogether Then
						If Not SegmentContainsNewPage(Segment) Then
							Dim ActualHeight As Integer = GetSegmentActualHeight(Segment)
							' A band that must stay together, and holds no forced page break,
							' moves to a new page when it would cross into the page footer. For
							' example, usable height 1000, page footer 50, position 800 and band
							' 200 give 1000 > 950, so a page is requested. A band taller than an
							' empty page is allowed to run over.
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
				' The keep-together check is skipped when a new page is already pending. Area
				' heights are read through the area's default property.
				If Segment.Header.KeepTogether And Not NewPageReq Then
					Dim Headeractualheight As Integer = GetAreaActualHeight(Segment.Header)
					If vPagePosition + Headeractualheight > Me.Design.UseableHeight() - Me.Design.PageFooter(Me.Design.EvaluateClassInstance, Me.Report.Footer.DataRow) Then
						If Headeractualheight < Me.Design.UseableHeight Then
							'Check it would fit on an empty Page
							NewPageReq = True
						End If
					End If
				End If
				' Header fields marked for the write stage are evaluated before layout, so the
				' header shows values from its stored row.
				EvaluateAreaFields(Segment.Header, Segment.Header.DataRow, ReportStageEnum.WriteReport)
				AddReportArea(False, NewPageReq, Level, Segment.Header, vPagePosition, hPagePosition, InsightRenderPage, InsightRenderDocument, inSubreport, ParentSubArea)
				' Resetting the duplicate memory after a header means the first detail of a new
				' group shows its values, even when they match the last group's.
				ClearFollowingDuplicationValues(Level)
			End If
		End If

		'Process Details, Child Bands, Ancilliary bands and footers
		If Segment.Details.Count Then
			' CreateBaseFieldLabel indexes ListOfPrevValues by level, so the dictionary for this
			' level must exist before any detail is drawn.
			If Not ListOfPrevValues.ContainsKey(Level) Then ListOfPrevValues.Add(Level, New Dictionary(Of String, String))
			hPagePosition = hStartPostion
			Dim EndVerticalPosition As Integer = vPagePosition
			Dim BeginVerticalPosition As Integer = vPagePosition
			For Each Detail As Detail In Segment.Details
				EvaluateAreaFields(Detail, Detail.DataRow, ReportStageEnum.WriteReport)
				If Detail.Visible(Detail.Report.EvaluateClassInstance, Detail.DataRow) Then
					Dim AreaActualHeight As Integer = Detail(Detail.Report.EvaluateClassInstance, Detail.DataRow)
					' Details that grow or must stay together get their height measured from their
					' content instead of the design height.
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
					' AddReportArea returns the position where this detail started, after any page
					' break. vPagePosition has already moved below the detail.
					EndVerticalPosition = AddReportArea(False, NewPageReq, Level, Detail, vPagePosition, hPagePosition, InsightRenderPage, InsightRenderDocument, inSubreport, ParentSubArea, AreaActualHeight)
					BeginVerticalPosition = vPagePosition
					' With a detail width set, details are placed in columns. For example, page
					' width 600, right margin 20 and DetailWidth 200: after the first detail h is
					' 200 and 400 fits within 580, so the next detail sits beside it at the same
					' top. After the second, h is 400 and 600 does not fit, so h wraps and v stays
					' below the row.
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
			' When the last row of columns was only partly filled, the horizontal position returns
			' to the start and the vertical position goes below the last detail drawn.
			If hPagePosition > hStartPostion Then
				hPagePosition = hStartPostion
				vPagePosition = BeginVerticalPosition
			End If

			Dim ySubAreaOffset As Short = 0
			' Open shapes whose bottom sub area lies in this segment's first detail are stretched
			' to the current position and marked as drawn.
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

		' Child bands share the ByRef position, document, page and pending flag, so they continue
		' directly below this segment's details.
		For Each ChildBand As Band In Segment.ChildBands
			Me.ProcessDetailBands(MasterRecords, Level + 1, ChildBand, vPagePosition, hPagePosition, InsightRenderDocument, InsightRenderPage, NewPageReq, inSubreport, ParentSubArea)
		Next

		If Not InsightRenderDocument Is Nothing Then
			If Segment.Footer.Visible(Segment.Report.EvaluateClassInstance, Segment.Footer.DataRow) Then
				EvaluateAreaFields(Segment.Footer, Segment.Footer.DataRow, ReportStageEnum.WriteReport)
				Dim FooterActualHeight As Integer = GetAreaActualHeight(Segment.Footer)

				' A bottom-of-page footer is pushed down so it ends just above the page footer; it
				' never moves up. For example, usable 1000, page footer 50, footer 80 and position
				' 600 give 870, so v becomes 870.
				If Segment.Footer.BottomOfPage Then
					If Me.Design.UseableHeight - Me.Design.PageFooter(Segment.Report.EvaluateClassInstance, Me.Design.PageFooter.DataRow) - FooterActualHeight > vPagePosition Then
						vPagePosition = Me.Design.UseableHeight - Me.Design.PageFooter(Segment.Report.EvaluateClassInstance, Me.Design.PageFooter.DataRow) - FooterActualHeight
					End If
				End If
				' The footer moves to a new page when it would cross into the page footer, unless
				' it is taller than an empty page.
				If Segment.Footer.KeepTogether Then
					If vPagePosition + FooterActualHeight > Me.Report.UseableHeight() - Me.Report.PageFooter(Segment.Report.EvaluateClassInstance, Me.Report.PageFooter.DataRow) Then
						If FooterActualHeight < Me.Design.UseableHeight Then
							'Check it would fit on an empty Page
							NewPageReq = True
						End If
					End If
				End If
				Dim EndVerticalPosition As Integer = AddReportArea(False, NewPageReq, Level, Segment.Footer, vPagePosition, hPagePosition, InsightRenderPage, InsightRenderDocument, inSubreport, ParentSubArea)

				Dim ySubAreaOffset As Short = 0
				' Open shapes that end in one of the footer's sub areas are stretched from the
				' footer's start position, plus the heights of the footer sub areas above that sub
				' area.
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
				' The duplicate memory for this level and deeper is reset after the footer, so the
				' next group starts fresh.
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

			' Finished shapes are removed only after the loops above, so the index-based loops
			' over ShapeDrawings stay valid while they run.
			For Each Shape As ShapeDrawing In DrawnShapes
				Me.ShapeDrawings.Remove(Shape)
			Next

		End If

		' Registers a finished document when this segment is at the section level, or at any band
		' level when section-per-record is on, but never inside a subreport. Level 1 and runs
		' without a section column give a plain document. Otherwise a numbered section document
		' carries the band's publish values, description and data row.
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
						CurDataRecordSource = New InsightDocumentData(ReportBand.PublishContactIDValue, Me.SectionNo, ReportBand.SectionBandDescriptionColumnValue, InsightRenderDocument, ReportBand.PublishEmailColumnValue, ReportBand.PublishSMSColumnValue, Me.Design.asReport.PublishDocumentKey)
						CurDataRecordSource.DataObject = ReportBand.DataObject
					End If
				End If
				' Page-number placeholders are filled once the document's page count is known.
				' "page #" gives "Page 3", "page # of #" gives "Page 3 of 5" with this document's
				' page count, and any other format gives only the number.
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
				' The first document is selected as soon as it exists, so the viewer has something
				' to show while later sections are still being laid out.
				If Me.InsightDocumentDataList.Count = 1 Then Me.CurrentInsightDocumentDataIDX = 0
			End If
		End If
	End Sub

	''' <summary>
	''' Starts a new page in the current document: it closes shapes carried over from the previous
	''' page, draws the border, page header and page footer, repeats ancestor headers, redraws
	''' continuing shapes and adds the watermark and source labels. Returns the vertical position
	''' where content may begin, which is also stored as the page's HeaderVOffset.
	''' </summary>
	Private Function NewPage(ByRef InsightRenderDocument As InsightRenderDocument, ByRef InsightRenderPage As InsightRenderPage, ByVal Area As AreaBase, ByVal SubArea As SubArea, ByVal PrevPageLastPosition As Integer, ByVal hPagePosition As Short, ByVal CurLevel As Integer, ByVal inSubreport As Boolean) As Short
		Dim RequiredVerticalPosition As Integer = 0

		Dim PageShapeDrawings As New List(Of ShapeDrawing)
		Dim DrawnObjectNames As New List(Of String)
		For SDIDX As Integer = 0 To Me.ShapeDrawings.Count - 1
			Try
				' A positive last position means content ran on the previous page. Open shapes are
				' ended there before new copies are started on this page.
				If PrevPageLastPosition > 0 Then
					If TypeOf Me.ShapeDrawings(SDIDX).InsightRenderObject Is InsightRenderLine Then
						CType(Me.ShapeDrawings(SDIDX).InsightRenderObject, InsightRenderLine).Y2 = PrevPageLastPosition + Me.Design.TopMargin
					Else
						CType(Me.ShapeDrawings(SDIDX).InsightRenderObject, InsightRenderRectangle).Height = PrevPageLastPosition - Me.ShapeDrawings(SDIDX).VerticalOffset
					End If
				End If
				' Shapes that belong to the page header are always drawn again with each new page
				' header, so their old entries are collected for removal.
				If Me.ShapeDrawings(SDIDX).DisplayShape.Parent.Parent.Name = "__PageHeader" Then
					PageShapeDrawings.Add(Me.ShapeDrawings(SDIDX))
				End If
			Catch
			End Try
		Next
		' The page counter runs across all documents of this run, and NewPage is the only place
		' that advances it during layout.
		Me.PageNo += 1
		InsightRenderPage = New InsightRenderPage()
		InsightRenderDocument.Pages.Add(InsightRenderPage)
		InsightRenderPage.Width = Me.Design.PageWidth
		InsightRenderPage.Height = Me.Design.PageHeight
		InsightRenderPage.PageNo = Me.PageNo
		InsightRenderPage.SectionPageNo = 1

		Dim BorderRectangle As New InsightRenderRectangle
		BorderRectangle.Stroke = Me.Design.PageBorderStroke
		BorderRectangle.Width = Me.Design.PageWidth - Me.Design.LeftMargin - Me.Design.RightMargin
		BorderRectangle.Height = Me.Design.PageHeight - Me.Design.TopMargin - Me.Design.BottomMargin
		BorderRectangle.Opacity = 1.0
		BorderRectangle.Fill = Me.Design.Background

		' Border thickness per setting: None 0 with the stroke painted in the background colour,
		' Fine 0, Thin 1, Medium 3, Thick 6.
		Select Case Me.Design.PageBorder
			Case PageBorderTypeEnum.None
				BorderRectangle.StrokeThickness = 0
				BorderRectangle.Stroke = Me.Design.Background
			Case PageBorderTypeEnum.Fine
				BorderRectangle.StrokeThickness = 0
			Case PageBorderTypeEnum.Thin
				BorderRectangle.StrokeThickness = 1
			Case PageBorderTypeEnum.Medium
				BorderRectangle.StrokeThickness = 3
			Case PageBorderTypeEnum.Thick
				BorderRectangle.StrokeThickness = 6
		End Select
		InsightRenderPage.Children.Add(BorderRectangle)
		BorderRectangle.Top = Me.Design.TopMargin
		BorderRectangle.Left = Me.Design.LeftMargin

		' Page header and footer are cloned, so evaluating them for this page does not change the
		' report's own copies.
		Dim PageHeader As Header = New Header(Me.Report)
		Me.Report.PageHeader.Clone(PageHeader)
		Dim PageFooter As Footer = New Footer(Me.Report)
		Me.Report.PageFooter.Clone(PageFooter)
		Dim WorkingArea As SegmentBase = Area.Parent
		' Inside a subreport, the page header and footer take their rows from the segment that
		' contains each subreport ancestor. The walk goes to the top, so the outermost subreport's
		' row is applied last, and errors are ignored.
		If inSubreport Then
			Try
				Do While WorkingArea IsNot Nothing
					If TypeOf (WorkingArea) Is InsightSubReport Then
						PageHeader.DataRow = CType(WorkingArea.Parent, SegmentBase).Header.DataRow
						PageFooter.DataRow = CType(WorkingArea.Parent, SegmentBase).Footer.DataRow
						EvaluateAreaFields(PageHeader, CType(WorkingArea.Parent, SegmentBase).Header.DataRow, ReportStageEnum.WriteReport)
						EvaluateAreaFields(PageFooter, CType(WorkingArea.Parent, SegmentBase).Footer.DataRow, ReportStageEnum.WriteReport)
					End If
					WorkingArea = WorkingArea.Parent
				Loop
			Catch
			End Try
		Else
			PageHeader.DataRow = Area.DataRow
			PageFooter.DataRow = Area.DataRow
			EvaluateAreaFields(PageHeader, Area.DataRow, ReportStageEnum.WriteReport)
			EvaluateAreaFields(PageFooter, Area.DataRow, ReportStageEnum.WriteReport)
		End If

		If PageHeader.Visible(PageHeader.Report.EvaluateClassInstance, PageHeader.DataRow) Then
			' InNewPage True stops this call from starting another page. RequiredVerticalPosition
			' is passed ByRef and moves below the header, so content starts under it.
			AddReportArea(True, False, CurLevel, PageHeader, RequiredVerticalPosition, 0, InsightRenderPage, InsightRenderDocument, inSubreport, SubArea)
		End If

		If PageFooter.Visible(PageFooter.Report.EvaluateClassInstance, PageFooter.DataRow) Then
			' The page footer is placed at the page height minus both margins and its own height.
			' Passing an expression to a ByRef parameter means its update is discarded.
			AddReportArea(True, False, CurLevel, PageFooter, Me.Design.PageHeight - Me.Design.TopMargin - Me.Design.BottomMargin - Me.Report.PageFooter(Me.Report.EvaluateClassInstance), 0, InsightRenderPage, InsightRenderDocument, inSubreport, SubArea)
		End If

		Dim WorkingSegment As SegmentBase = Area.Parent
		Dim LevelNo As Integer = CurLevel
		Dim PageLevelHeaders As New List(Of SegmentBase)
		Do While Not WorkingSegment Is Nothing
			If (
				(LevelNo < CurLevel And TypeOf (Area) Is Header) Or
				(LevelNo <= CurLevel And Not TypeOf (Area) Is Header)) AndAlso
				WorkingSegment.Header.Visible(WorkingSegment.Report.EvaluateClassInstance, WorkingSegment.Header.DataRow) And
				WorkingSegment.Header.RepeatOnPageBreak Then
				' Inserting at index 0 orders the collected headers outermost first, so they stack
				' from the top of the page down.
				PageLevelHeaders.Insert(0, WorkingSegment)
			End If
			WorkingSegment = WorkingSegment.Parent
		Loop

		For Each Segment As SegmentBase In PageLevelHeaders
			For Each HeaderSubArea As SubArea In Segment.Header.SubAreas
				For Each DisplayObject As DisplayObject In HeaderSubArea.DisplayObjects
					If DisplayObject.DisplayObjectType = DisplayObjectTypeEnum.Shape Then
						For ShapeIDX As Integer = 0 To Me.ShapeDrawings.Count - 1
							If Me.ShapeDrawings(ShapeIDX).DisplayShape.Name = DisplayObject.Name Then
								PageShapeDrawings.Add(Me.ShapeDrawings(ShapeIDX))
								Exit For
							End If
						Next
						' Shapes inside repeated headers are drawn again with those headers, so
						' their names are recorded and they are not also redrawn as continuing
						' shapes.
						DrawnObjectNames.Add(DisplayObject.Name)
					End If
				Next
			Next
			AddReportArea(True, False, CurLevel, Segment.Header, RequiredVerticalPosition, 0, InsightRenderPage, InsightRenderDocument, inSubreport, SubArea)
		Next

		'Remove the headers and any shapes drawn on previous pages that match the Level Header Shape objects
		For Each Shape As ShapeDrawing In PageShapeDrawings
			Me.ShapeDrawings.Remove(Shape)
		Next

		'Deal with any shapes that have not yet been  added to the page.
		Try
			' Each still-open shape that is not part of a page header or a repeated header gets a
			' fresh copy starting just below the page header. The drawing record then points to
			' the copy, and its offset is reset, so later stretching measures from this page.
			For ShapeIDX As Integer = 0 To Me.ShapeDrawings.Count - 1
				If Me.ShapeDrawings(ShapeIDX).DisplayShape.Parent.Parent.Name.IndexOf("PageHeader") = -1 And
				Not DrawnObjectNames.Contains(Me.ShapeDrawings(ShapeIDX).DisplayShape.Name) Then
					If TypeOf Me.ShapeDrawings(ShapeIDX).InsightRenderObject Is InsightRenderLine Then
						Dim NewInsightRenderLine As New InsightRenderLine
						NewInsightRenderLine.Stroke = CType(Me.ShapeDrawings(ShapeIDX).InsightRenderObject, InsightRenderLine).Stroke
						NewInsightRenderLine.Opacity = CType(Me.ShapeDrawings(ShapeIDX).InsightRenderObject, InsightRenderLine).Opacity
						NewInsightRenderLine.X1 = 0
						NewInsightRenderLine.X2 = CType(Me.ShapeDrawings(ShapeIDX).InsightRenderObject, InsightRenderLine).X2
						NewInsightRenderLine.Y1 = 0
						NewInsightRenderLine.Y2 = CType(Me.ShapeDrawings(ShapeIDX).InsightRenderObject, InsightRenderLine).Y2

						NewInsightRenderLine.Top = Me.Design.TopMargin + Me.Report.PageHeader(Me.Report.EvaluateClassInstance, Me.Report.PageHeader.DataRow)
						NewInsightRenderLine.Left = Me.Design.LeftMargin + Me.ShapeDrawings(ShapeIDX).HorizontalOffset
						InsightRenderPage.Children.Add(NewInsightRenderLine)
						Me.ShapeDrawings.Item(ShapeIDX).InsightRenderObject = NewInsightRenderLine
						Me.ShapeDrawings.Item(ShapeIDX).VerticalOffset = Report.PageHeader.VisibleHeight(Report.EvaluateClassInstance, Report.PageHeader.DataRow)
					Else
						Dim NewInsightRenderRectangle As New InsightRenderRectangle
						NewInsightRenderRectangle.Fill = CType(Me.ShapeDrawings(ShapeIDX).InsightRenderObject, InsightRenderRectangle).Fill
						NewInsightRenderRectangle.Stroke = CType(Me.ShapeDrawings(ShapeIDX).InsightRenderObject, InsightRenderRectangle).Stroke
						NewInsightRenderRectangle.Opacity = CType(Me.ShapeDrawings(ShapeIDX).InsightRenderObject, InsightRenderRectangle).Opacity
						NewInsightRenderRectangle.Width = CType(Me.ShapeDrawings(ShapeIDX).InsightRenderObject, InsightRenderRectangle).Width
						NewInsightRenderRectangle.Height = CType(Me.ShapeDrawings(ShapeIDX).InsightRenderObject, InsightRenderRectangle).Height
						NewInsightRenderRectangle.Top = Me.Design.TopMargin + Me.Report.PageHeader(Me.Report.EvaluateClassInstance, Me.Report.PageHeader.DataRow)
						NewInsightRenderRectangle.Left = Me.Design.LeftMargin + Me.ShapeDrawings(ShapeIDX).HorizontalOffset
						NewInsightRenderRectangle.RadiusX = CType(Me.ShapeDrawings(ShapeIDX).InsightRenderObject, InsightRenderRectangle).RadiusX
						NewInsightRenderRectangle.RadiusY = CType(Me.ShapeDrawings(ShapeIDX).InsightRenderObject, InsightRenderRectangle).RadiusY
						InsightRenderPage.Children.Add(NewInsightRenderRectangle)
						Me.ShapeDrawings.Item(ShapeIDX).InsightRenderObject = NewInsightRenderRectangle
						Me.ShapeDrawings.Item(ShapeIDX).VerticalOffset = Me.Report.PageHeader.VisibleHeight(Me.Report.EvaluateClassInstance, Me.Report.PageHeader.DataRow)
					End If
				End If
			Next
		Catch
		End Try

		' When a bottom-of-page footer caused the break, content starts where that footer ends
		' exactly above the page footer.
		If TypeOf (Area) Is Footer Then
			If CType(Area, Footer).BottomOfPage Then
				Dim AreaHeight As Integer = GetAreaActualHeight(Area)
				RequiredVerticalPosition = Me.Report.UseableHeight() - Me.Design.PageFooter(Report.EvaluateClassInstance, Me.Design.PageFooter.DataRow) - AreaHeight
			End If
		End If
		' The watermark is a large, faint, red label rotated by 55, sized from the usable width.
		If Not Me.Design.Watermark = "" Then
			Dim waterMarkCell As New InsightRenderLabel()
			waterMarkCell.Width = Me.Design.UseableWidth * 1.75
			waterMarkCell.Height = 200
			waterMarkCell.TextAlignment = TortenixCoreEnums.TextAlignmentEnum.Centre
			waterMarkCell.FontFamilyName = "Arial"
			waterMarkCell.FontSize = 48 * 3
			waterMarkCell.Opacity = 0.25
			waterMarkCell.Top = -20
			waterMarkCell.Left = 100
			waterMarkCell.Background = "Transparent"
			waterMarkCell.Foreground = "Red"
			waterMarkCell.Text = Me.Design.Watermark
			waterMarkCell.Angle = 55
			InsightRenderPage.Children.Add(waterMarkCell)
		End If
		' When enabled, the report source, name and version numbers appear in small grey text at
		' the bottom margin line.
		If Me.Design.isReport Then
			If Me.Design.asReport.IncludeReportName Then
				Dim SourceCell As New InsightRenderLabel()
				SourceCell.Width = Me.Design.UseableWidth
				SourceCell.Height = 20
				SourceCell.TextAlignment = TortenixCoreEnums.TextAlignmentEnum.Left
				SourceCell.FontFamilyName = "Arial"
				SourceCell.FontSize = 8
				SourceCell.Opacity = 0.25
				SourceCell.Top = Me.Design.PageHeight - Me.Design.TopMargin - Me.Design.BottomMargin
				SourceCell.Left = Me.Design.LeftMargin
				SourceCell.Background = "Transparent"
				SourceCell.Foreground = "Gray"
				SourceCell.Text = Me.Design.asReport.ReportSource & " " & Me.Design.Name & " V" & Me.Design.asReport.DefinitionXMLVersion & "." & Me.Design.VersionMajor & "." & Me.Design.VersionMinor
				InsightRenderPage.Children.Add(SourceCell)
			End If
		End If
		InsightRenderPage.HeaderVOffset = RequiredVerticalPosition
		Return RequiredVerticalPosition
	End Function

	''' <summary>
	''' Convenience overload that uses the area's own default-property height, evaluated with its
	''' row, as the actual height.
	''' </summary>
	Private Function AddReportArea(ByRef InNewPage As Boolean, ByRef NewPageReq As Boolean, ByVal Level As Integer, ByVal Area As AreaBase, ByRef vPagePosition As Integer, ByVal hPagePosition As Integer, ByRef InsightRenderPage As InsightRenderPage, ByRef InsightRenderDocument As InsightRenderDocument, ByVal inSubReport As Boolean, ByVal ParentSubArea As SubArea) As Integer
		Return AddReportArea(InNewPage, NewPageReq, Level, Area, vPagePosition, hPagePosition, InsightRenderPage, InsightRenderDocument, inSubReport, ParentSubArea, Area(Area.Report.EvaluateClassInstance, Area.DataRow))
	End Function
	''' <summary>
	''' Lays out each visible sub area of an area at the current position: it decides page breaks,
	''' draws every display object, and advances vStartPostion by the sub area's grown or fixed
	''' height. At the end vPagePosition advances by the larger of the summed heights and
	''' AreaActualHeight. Returns the position where the area started after any break; an area with
	''' zero height draws nothing and returns 0.
	''' </summary>
	Private Function AddReportArea(ByRef InNewPage As Boolean, ByRef NewPageReq As Boolean, ByVal Level As Integer, ByVal Area As AreaBase, ByRef vPagePosition As Integer, ByRef hPagePosition As Integer, ByRef InsightRenderPage As InsightRenderPage, ByRef InsightRenderDocument As InsightRenderDocument, ByVal inSubReport As Boolean, ByVal ParentSubArea As SubArea, ByVal AreaActualHeight As Integer) As Integer
		Dim RequiredVerticalPosition As Integer = 0
		If Not Area(Area.Report.EvaluateClassInstance, Area.DataRow) = 0 Then
			Dim DisplayObjectCount As Integer = 0
			Dim vStartPostion As Short = 0
			Dim FieldHeight As Integer = 0
			Dim MaxHeight As Integer = 0
			For Each AreaRow As SubArea In Area.SubAreas
				If AreaRow.Visible(Area.Report.EvaluateClassInstance, Area.DataRow) Then
					If Not InsightRenderPage Is Nothing Then
						' A page marked as expanded by an overflowing subreport resumes this area
						' at the recorded offset, so the following sub areas sit below the
						' subreport's output.
						If InsightRenderPage.ExpandedArea Is Area Then
							vPagePosition = InsightRenderPage.ExpandedVOffset
							vStartPostion = 0
							MaxHeight = 0
							RequiredVerticalPosition = InsightRenderPage.HeaderVOffset
						End If
					End If
					' The report's own footer is placed at the current position and never triggers
					' a page break here.
					If CType(Area, AreaBase).GetType Is GetType(Footer) AndAlso CType(Area, AreaBase).Parent.GetType Is GetType(InsightReport) Then
						RequiredVerticalPosition = vPagePosition
					Else
						If Not InNewPage Then
							' A new page is started when one is pending or the sub area itself
							' asks for one. Its return value is the first free position below the
							' page headers.
							If NewPageReq OrElse AreaRow.NewPage(Area.Report.EvaluateClassInstance, Area.DataRow) Then
								vPagePosition = NewPage(InsightRenderDocument, InsightRenderPage, Area, ParentSubArea, vPagePosition, hPagePosition, Level, inSubReport)
								NewPageReq = False
								RequiredVerticalPosition = vPagePosition
								MaxHeight -= vStartPostion
								vStartPostion = 0
							End If
						End If
						' The overflow test uses the whole area's height, not just this sub area.
						' For example, usable 1000, page footer 50, position 900 and area 120 give
						' 1020 > 950, so a new page starts.
						If vPagePosition + Area(Area.Report.EvaluateClassInstance, Area.DataRow) > Me.Design.UseableHeight - Me.Design.PageFooter(Area.Report.EvaluateClassInstance, Area.DataRow) Then
							vPagePosition = NewPage(InsightRenderDocument, InsightRenderPage, Area, ParentSubArea, vPagePosition, hPagePosition, Level, inSubReport)
							NewPageReq = False
							' When the break falls inside the area, the heights already placed are
							' subtracted and the precomputed height is dropped, so the remaining
							' sub areas are measured from the new page top.
							If vStartPostion > 0 Then
								MaxHeight -= vStartPostion
								AreaActualHeight = 0
							End If
							vStartPostion = 0
						End If
						RequiredVerticalPosition = vPagePosition
					End If
					Dim HiddenSubAreaHeight As Integer = 0
					For Each DisplayObject As DisplayObject In AreaRow.DisplayObjects
						' Each display object runs in its own Try, so one failing object reports
						' an error and the rest of the area is still drawn.
						Try
							Select Case DisplayObject.DisplayObjectType
								Case DisplayObjectTypeEnum.SpecialField
									Dim SpecialField As SpecialField = DisplayObject
									If SpecialField.Visible(Area.Report.EvaluateClassInstance, Area.DataRow) Then
										Select Case SpecialField.SpecialFieldType
											Case SpecialFieldTypeEnum.PageNo
												' The page number is drawn with empty text here.
												' ProcessDetailBands fills it in once the document's
												' page count is known.
												Dim InsightRenderObject As InsightRenderPageNo = New InsightRenderPageNo
												InsightRenderObject.Text = ""
												InsightRenderObject.Width = SpecialField.Width
												InsightRenderObject.Height = SpecialField.Height
												InsightRenderObject.TextAlignment = SpecialField.TextAlignment
												InsightRenderObject.FontFamilyName = SpecialField.FontFamilyName
												InsightRenderObject.FontSize = SpecialField.FontSize
												InsightRenderObject.FontStyle = SpecialField.FontStyle
												InsightRenderObject.FontWeight = SpecialField.FontWeight
												InsightRenderObject.TextDecoration = SpecialField.TextDecoration
												InsightRenderObject.Foreground = SpecialField.Foreground
												InsightRenderObject.Background = SpecialField.Background
												InsightRenderObject.Opacity = SpecialField.Opacity
												InsightRenderObject.TopBorder = SpecialField.TopBorder
												InsightRenderObject.BottomBorder = SpecialField.BottomBorder
												InsightRenderObject.LeftBorder = SpecialField.LeftBorder
												InsightRenderObject.RightBorder = SpecialField.RightBorder
												InsightRenderObject.BorderStroke = SpecialField.BorderStroke
												InsightRenderObject.BorderStrokeThickness = SpecialField.BorderStrokeThickness
												InsightRenderObject.Top = Me.Design.TopMargin + vPagePosition + vStartPostion + SpecialField.VertOffset
												' Left-aligned objects are offset from the left
												' margin plus the column position. Any other
												' alignment measures the offset from the right
												' margin and ignores the column. For example, page
												' 600, right margin 20, offset 10 and width 100 give
												' Left 470.
												If SpecialField.HorizontalAlignment = HorizontalAlignmentEnum.Left Then
													InsightRenderObject.Left = hPagePosition + Me.Design.LeftMargin + SpecialField.HorizOffset
												Else
													InsightRenderObject.Left = Me.Design.PageWidth - Me.Design.RightMargin - SpecialField.HorizOffset - SpecialField.Width
												End If
												InsightRenderObject.Format = SpecialField.Format
												InsightRenderPage.Children.Add(InsightRenderObject)
												If SpecialField.VertOffset + SpecialField.Height > FieldHeight Then
													FieldHeight = SpecialField.VertOffset + SpecialField.Height
												End If
											Case SpecialFieldTypeEnum.CurrentDate
												CreateBaseFieldLabel(Level, Area, DisplayObject, vStartPostion, FieldHeight, vPagePosition, hPagePosition, InsightRenderPage)
										End Select
									End If
								Case DisplayObjectTypeEnum.DataField,
									DisplayObjectTypeEnum.TextField,
									DisplayObjectTypeEnum.SummaryField,
									DisplayObjectTypeEnum.LocalField,
									DisplayObjectTypeEnum.FormulaField
									CreateBaseFieldLabel(Level, Area, DisplayObject, vStartPostion, FieldHeight, vPagePosition, hPagePosition, InsightRenderPage)
								Case DisplayObjectTypeEnum.Shape
									Dim DField As BasicShape = CType(DisplayObject, BasicShape)
									Select Case DField.ShapeType
										Case ShapeTypeEnum.Chart
										Case ShapeTypeEnum.Rectangle
											' The property setter runs before the visibility test,
											' so evaluated property changes affect both visibility
											' and drawing.
											DField.PropertySetter.Execute(Area.Report.EvaluateClassInstance, Area.DataRow)

											If DField.Visible(Area.Report.EvaluateClassInstance, Area.DataRow) Then
												Dim InsightRenderObject As New InsightRenderRectangle
												InsightRenderObject.Width = DField.Width
												InsightRenderObject.Height = DField.Height
												InsightRenderObject.Opacity = DField.Opacity
												InsightRenderObject.Fill = DField.Background
												InsightRenderObject.Stroke = DField.Foreground
												InsightRenderObject.StrokeThickness = 1
												InsightRenderObject.Top = Me.Design.TopMargin + vPagePosition + vStartPostion + DField.VertOffset
												InsightRenderObject.Left = hPagePosition + Me.Design.LeftMargin + DField.HorizOffset
												InsightRenderObject.RadiusX = CType(DField, RectangleShape).RadiusX
												InsightRenderObject.RadiusY = CType(DField, RectangleShape).RadiusY
												InsightRenderPage.Children.Add(InsightRenderObject)
												' Only rectangles whose bottom edge lies in another
												' sub area are tracked, so they can be stretched
												' when that sub area is drawn.
												If Not AreaRow.Name = DField.BottomSubArea Then Me.ShapeDrawings.Add(New ShapeDrawing(DField, InsightRenderObject, vPagePosition + vStartPostion + DField.VertOffset, hPagePosition + DField.HorizOffset))
											End If
										Case ShapeTypeEnum.Line
											' A copy of the line shape takes the evaluated
											' properties, so the design shape is not changed.
											' Height is used as stroke thickness, and Y2 is Y1
											' plus Height minus 1, so a height of 1 gives a flat
											' line with Y1 equal to Y2.
											Dim LineShape As New BasicShape(DField.Parent, ShapeTypeEnum.Rectangle, "Modified_" & DField.Name)
											DField.CloneShape(LineShape)
											LineShape.PropertySetter.Execute(Area.Report.EvaluateClassInstance, Area.DataRow)
											If LineShape.Visible(Area.Report.EvaluateClassInstance, Area.DataRow) Then
												Dim InsightRenderObject As New InsightRenderLine
												InsightRenderObject.Opacity = LineShape.Opacity
												InsightRenderObject.Stroke = LineShape.Foreground
												InsightRenderObject.StrokeThickness = LineShape.Height
												InsightRenderObject.X1 = hPagePosition + Me.Design.LeftMargin + LineShape.HorizOffset
												InsightRenderObject.X2 = hPagePosition + Me.Design.LeftMargin + LineShape.HorizOffset + LineShape.Width
												InsightRenderObject.Y1 = Me.Design.TopMargin + vPagePosition + vStartPostion + LineShape.VertOffset
												InsightRenderObject.Y2 = Me.Design.TopMargin + vPagePosition + vStartPostion + LineShape.VertOffset + LineShape.Height - 1
												InsightRenderPage.Children.Add(InsightRenderObject)
												' The tracked entry keeps the design shape rather
												' than the copy, because later lookups compare its
												' BottomSubArea and name.
												If Not AreaRow.Name = DField.BottomSubArea Then Me.ShapeDrawings.Add(New ShapeDrawing(DField, InsightRenderObject, vPagePosition + vStartPostion + DisplayObject.VertOffset, hPagePosition + DisplayObject.HorizOffset))
											End If
									End Select
								Case DisplayObjectTypeEnum.SubReport
									Dim DField As SubReport = DisplayObject
									If DField.Visible(Area.Report.EvaluateClassInstance, Area.DataRow) Then
										Dim TempVertPosition As Integer = vPagePosition + vStartPostion + DField.VertOffset

										Dim TempPageNo As Integer = InsightRenderPage.PageNo
										' The subreport is laid out inline one level deeper,
										' sharing the document and page ByRef, so it may add pages
										' of its own.
										ProcessDetailBands(InsightRenderDocument.Pages.Count + 1, Level + 1, DField.InsightSubReport, TempVertPosition, hPagePosition + DField.HorizOffset, InsightRenderDocument, InsightRenderPage, NewPageReq, True, AreaRow)
										' If the subreport ended on the page where it started, its
										' height extends this sub area. Otherwise the starting
										' page is marked as expanded, so the area resumes after
										' the subreport's output.
										If TempPageNo = InsightRenderPage.PageNo Then
											'Process update if the last page of the subreport finished on the same PageNo as
											Dim SubReportAreaHeight As Integer = TempVertPosition - (vPagePosition + vStartPostion + DField.VertOffset)
											If DField.VertOffset + SubReportAreaHeight > FieldHeight Then
												FieldHeight = DField.VertOffset + SubReportAreaHeight
											End If
										Else
											If TempVertPosition > InsightRenderDocument.Pages(TempPageNo - 1).ExpandedVOffset Then
												InsightRenderDocument.Pages(TempPageNo - 1).ExpandedVOffset = TempVertPosition
											End If
											InsightRenderDocument.Pages(TempPageNo - 1).ExpandedSubArea = AreaRow
											InsightRenderDocument.Pages(TempPageNo - 1).ExpandedArea = Area
											FieldHeight = InsightRenderDocument.Pages(TempPageNo - 1).ExpandedVOffset
											AreaActualHeight = 0
										End If
									End If
								Case DisplayObjectTypeEnum.Image
									Dim ImageField As ImageDisplay = DisplayObject
									If ImageField.Visible(Area.Report.EvaluateClassInstance, Area.DataRow) Then
										Dim InsightRenderObject As New InsightRenderImage
										InsightRenderObject.Opacity = DisplayObject.Opacity
										InsightRenderObject.Width = DisplayObject.Width
										InsightRenderObject.Height = DisplayObject.Height
										InsightRenderObject.ImageName = CType(DisplayObject, ImageDisplay).ImageKey
										InsightRenderObject.Top = Me.Design.TopMargin + vPagePosition + vStartPostion + ImageField.VertOffset
										' Image bytes are fetched by name from the primary
										' report's available images only when the renderer asks
										' for them.
										InsightRenderObject.GetImageAction = Function(ImageName As String) Me.Design.PrimaryReport.AvailableImages(ImageName).ImageArray
										InsightRenderObject.Left = hPagePosition + Me.Design.LeftMargin + ImageField.HorizOffset
										InsightRenderPage.Children.Add(InsightRenderObject)
										If DisplayObject.VertOffset + DisplayObject.Height > FieldHeight Then
											FieldHeight = DisplayObject.VertOffset + DisplayObject.Height
										End If
									End If
							End Select
						Catch ex As Exception
							BaseViewModel.DisplayErrorMessage("AddReportArea", ex.Message, True)
						End Try
						DisplayObjectCount += 1
					Next
					' A growing sub area takes the bottom of its tallest object. Otherwise its
					' design height is used.
					If AreaRow.HeightCanGrow = True Then
						vStartPostion += FieldHeight
						MaxHeight += FieldHeight
					Else
						vStartPostion += AreaRow.Height
						MaxHeight += AreaRow.Height
					End If
				End If
			Next
			ResolveGreaterValue(MaxHeight, AreaActualHeight)
			vPagePosition += MaxHeight
		End If
		Return RequiredVerticalPosition
	End Function

	''' <summary>
	''' Builds a label for a text-like field: copies the style, positions it, evaluates and formats
	''' its text and measures grown height. The label is skipped when hide-if-duplicated finds the
	''' same text as last time at this level. SubAreaOffset and SubAreaRequiredHeight are ByRef, so
	''' the caller's running height grows with each field.
	''' </summary>
	Private Sub CreateBaseFieldLabel(ByVal Level As Integer, ByVal Area As AreaBase, ByVal DisplayObject As DisplayObject, ByRef SubAreaOffset As Short, ByRef SubAreaRequiredHeight As Integer, ByRef vPagePosition As Short, ByVal hPagepPosition As Integer, ByRef InsightRenderPage As InsightRenderPage)
		Dim DField As BaseField = DisplayObject
		If DField.Visible(Area.Report.EvaluateClassInstance, Area.DataRow) Then
			Dim InsightRenderObject As New InsightRenderLabel
			InsightRenderObject.Width = DField.Width
			InsightRenderObject.Height = DField.Height
			InsightRenderObject.TextAlignment = DField.TextAlignment
			InsightRenderObject.FontFamilyName = DField.FontFamilyName
			InsightRenderObject.FontSize = DField.FontSize
			InsightRenderObject.FontStyle = DField.FontStyle
			InsightRenderObject.FontWeight = DField.FontWeight
			InsightRenderObject.TextDecoration = DField.TextDecoration
			InsightRenderObject.MultiLine = DField.MultiLine
			InsightRenderObject.Foreground = DField.Foreground
			InsightRenderObject.Background = DField.Background
			InsightRenderObject.Opacity = DField.Opacity
			InsightRenderObject.TopBorder = DField.TopBorder
			InsightRenderObject.BottomBorder = DField.BottomBorder
			InsightRenderObject.LeftBorder = DField.LeftBorder
			InsightRenderObject.RightBorder = DField.RightBorder
			InsightRenderObject.BorderStroke = DField.BorderStroke
			InsightRenderObject.BorderStrokeThickness = DField.BorderStrokeThickness

			InsightRenderObject.Top = Me.Design.TopMargin + vPagePosition + SubAreaOffset + DField.VertOffset
			If DField.HorizontalAlignment = HorizontalAlignmentEnum.Left Then
				InsightRenderObject.Left = hPagepPosition + Me.Design.LeftMargin + DField.HorizOffset
			Else
				InsightRenderObject.Left = Me.Design.PageWidth - Me.Design.RightMargin - DField.HorizOffset - DField.Width
			End If
			InsightRenderObject.Angle = DField.Angle

			Dim FieldData As Object = Nothing
			If Area.DataRow IsNot Nothing Then
				FieldData = Me.GetFieldEvaluatedData(DisplayObject, Area.DataRow)
			End If
			' Custom formatting runs only when there is data and a format is set. Otherwise dates
			' use a two-digit day, short month and two-digit year, and other values use plain
			' text.
			If Not FieldData Is Nothing AndAlso Not DField.Format = "" Then
				InsightRenderObject.Text = FormatData(DField, FieldData)
			Else
				If DField.DataType Is GetType(Date) Then
					If FieldData Is Nothing Then
						InsightRenderObject.Text = ""
					Else
						InsightRenderObject.Text = String.Format("{0:dd-MMM-yy}", FieldData)
					End If
				Else
					' Grown height counts wrapped lines for each CR-separated line as (width − 1)
					' \ RowWidth + 1. For example, text 250 wide in a 100 row gives 3 rows, and
					' with a line height of 14 that makes 42. Growing width extends the row to the
					' right margin.
					If DField.HeightCanGrow Then
						Dim RowWidth As Integer = DField.Width
						If DField.WidthCanGrow Then
							RowWidth = Me.Design.PageWidth - Me.Design.RightMargin - DField.HorizOffset
						End If
						Dim TotalHeight As Integer = 0
						For Each Text As String In FieldData.ToString.Split(Chr(13))
							Dim CellSize As VisualSize = InsightFunctions.GetTextSize(Text, DField.FontFamilyName, DField.FontSize, DField.FontStyle, DField.FontWeight)
							TotalHeight += CellSize.Height * (((CellSize.Width - 1) \ RowWidth) + 1)
						Next
						If DField.Height > TotalHeight Then TotalHeight = DField.Height
						InsightRenderObject.Height = TotalHeight
						InsightRenderObject.Width = RowWidth
					End If
					If FieldData Is Nothing Then
						InsightRenderObject.Text = ""
					Else
						InsightRenderObject.Text = FieldData.ToString
					End If
				End If
			End If

			' For duplicate-hidden fields, a label is drawn only when its text differs from the
			' last text at this level. Values A, A, B show A, skip the second A, then show B. Only
			' fields without this option extend the required height below.
			If DField.HideIfDuplicated(DField, Area.DataRow) Then
				If ListOfPrevValues(Level).ContainsKey(DField.Name) Then
					If Not ListOfPrevValues(Level).Item(DField.Name) = InsightRenderObject.Text Then
						InsightRenderPage.Children.Add(InsightRenderObject)
						ListOfPrevValues(Level).Item(DField.Name) = InsightRenderObject.Text
					End If
				Else
					ListOfPrevValues(Level).Add(DField.Name, InsightRenderObject.Text)

					InsightRenderPage.Children.Add(InsightRenderObject)
				End If
			Else
				InsightRenderPage.Children.Add(InsightRenderObject)
				If DField.VertOffset + InsightRenderObject.Height > SubAreaRequiredHeight Then
					SubAreaRequiredHeight = DField.VertOffset + InsightRenderObject.Height
				End If
			End If
		End If
	End Sub

	''' <summary>
	''' Empties the duplicate memory for this level and every deeper level. Clear keeps the
	''' dictionaries, so later lookups by level still find them.
	''' </summary>
	Private Sub ClearFollowingDuplicationValues(ByVal Level As Integer)
		For Each ListOfItem As KeyValuePair(Of Integer, Dictionary(Of String, String)) In Me.ListOfPrevValues
			If ListOfItem.Key >= Level Then ListOfItem.Value.Clear()
		Next
	End Sub

	''' <summary>
	''' Loads the row into the compiled evaluation instance, together with the area's segment, then
	''' refreshes each display object's value. Fields are refreshed only when their EvaluateDuring
	''' stage matches; other objects are handled at every stage. At the generate stage, subreports
	''' are filtered, generated and attached here.
	''' </summary>
	Private Sub EvaluateAreaFields(ByVal AreaBase As AreaBase, ByVal drReportLine As DataRow, ByVal ReportStage As ReportStageEnum)
		If Not drReportLine Is Nothing Then AreaBase.Report.EvaluateClassInstance.GetType().GetMethod("LoadDataItem").Invoke(AreaBase.Report.EvaluateClassInstance, New Object() {drReportLine, AreaBase.Parent})
		Dim ProcessedCount As Integer = 0
		For Each SubArea As SubArea In AreaBase.SubAreas 'Iterate around the sub areas
			For Each DisplayObject As DisplayObject In SubArea.DisplayObjects  ' iterate the areas within the subareas
				Try
					If (TypeOf DisplayObject Is BaseField AndAlso CType(DisplayObject, BaseField).EvaluateDuring = ReportStage) Or Not TypeOf DisplayObject Is BaseField Then
						Select Case DisplayObject.DisplayObjectType
							Case DisplayObjectTypeEnum.DataField 'Take in the current value
							Case DisplayObjectTypeEnum.TextField
								Dim DisplayObjectTemp As TextField = CType(DisplayObject, TextField)
								If Not DisplayObjectTemp.EmbeddedDataFields Then Exit Select
								' The expanded text replaces DataValue in place, so a later pass
								' over the same object finds no placeholders left to expand.
								DisplayObjectTemp.DataValue = Me.GetEmbeddedValues(DisplayObject.Report, AreaBase.Parent, DisplayObjectTemp.DataValue, drReportLine)
							Case DisplayObjectTypeEnum.LocalField
								CType(DisplayObject, LocalField).DataValue = Me.EvaluateField(DisplayObject, drReportLine, False) 'Call the LocalField Changed Function
							Case DisplayObjectTypeEnum.FormulaField
								CType(DisplayObject, FormulaField).DataValue = Me.EvaluateField(DisplayObject, drReportLine, False) 'Recreate the Formula Value
							Case DisplayObjectTypeEnum.SummaryField
								Dim DisplayFieldTemp As SummaryField = DisplayObject
								' A display object's parent is its sub area, whose parent is the
								' area, whose parent is the segment where the summary search
								' starts.
								Dim SummaryFieldSegment As SegmentBase = DisplayFieldTemp.Parent.Parent.Parent
								DisplayFieldTemp.DataValue = Me.GetBandSummary(FindSummaryFieldSegment(SummaryFieldSegment, DisplayFieldTemp), DisplayFieldTemp)  'Return the Value
							Case DisplayObjectTypeEnum.SubReport
								If ReportStage = ReportStageEnum.GenerateReport Then
									' Each {Column} placeholder in the link filter is replaced
									' with the row's value, with strings, dates and GUIDs quoted.
									' For example, "ParentID = {ID}" with ID 42 becomes "ParentID
									' = 42".
									Dim LinkFilter As String = CType(DisplayObject, SubReport).InsightSubReport.LinkFilter
									Dim FieldStartPos As Integer = LinkFilter.IndexOf("{")
									Do While FieldStartPos >= 0
										Dim FieldEndPos As Integer = LinkFilter.IndexOf("}")
										Dim FieldName As String = LinkFilter.Substring(FieldStartPos + 1, FieldEndPos - FieldStartPos - 1)
										LinkFilter = LinkFilter.Substring(0, FieldStartPos) & Me.GetLinkedDataColumnValue(FieldName, drReportLine) & LinkFilter.Substring(FieldEndPos + 1)
										FieldStartPos = LinkFilter.IndexOf("{")
									Loop
									Dim DataMember As String = CType(DisplayObject, SubReport).InsightSubReport.DataMember
									' With no data member set, a one-table dataset uses its only
									' table and any larger dataset uses its second table.
									If DataMember = "" Then
										If drReportLine.Table.DataSet.Tables.Count = 1 Then
											DataMember = drReportLine.Table.DataSet.Tables(0).TableName
										Else
											DataMember = drReportLine.Table.DataSet.Tables(1).TableName
										End If
									End If
									If drReportLine.Table.DataSet.Tables.Contains(DataMember) Then
										' A table with no rows leaves the design subreport in
										' place. Otherwise a generated subreport is built from the
										' filtered rows, or from none when DisplayIfNoData is set.
										If drReportLine.Table.DataSet.Tables(DataMember).Rows.Count > 0 Then
											Dim SubReportDataView = New DataView(drReportLine.Table.DataSet.Tables(DataMember), LinkFilter, CType(DisplayObject, SubReport).InsightSubReport.GetSortOrder, DataViewRowState.CurrentRows)
											Dim Report As InsightSubReport = New InsightSubReport(Me.Design, CType(DisplayObject, SubReport).InsightSubReport)
											If SubReportDataView.Count > 0 Or CType(DisplayObject, SubReport).InsightSubReport.DisplayIfNoData Then
												CType(DisplayObject, SubReport).InsightSubReport.Clone(Report)
												Me.ProcessDataRecords(Report, CType(DisplayObject, SubReport).InsightSubReport, SubReportDataView)
											End If
											' The display object is repointed to the generated
											' subreport, attached under the area's segment, so
											' layout and height measurement later find its
											' content.
											Report.Parent = AreaBase.Parent
											CType(DisplayObject, SubReport).InsightSubReport = Report
										End If
									Else
										BaseViewModel.DisplayErrorMessage("Sub Report", "Datamember specified for subreport cannot be found", True)
									End If
								End If
						End Select
					End If
					ProcessedCount += 1
				Catch ex As Exception
					BaseViewModel.DisplayErrorMessage("Evaluating Fields", "Error Evaluating " & DisplayObject.Name & " - " & ex.Message, True)
				End Try
			Next
		Next
	End Sub

	''' <summary>
	''' Returns 0 for an invisible area and the design height for a fixed-height area. A growing
	''' area takes the lowest bottom among its objects: measured heights for text-like fields, shape
	''' bottoms only in the sub area where a shape ends, full subreport heights, and image bottoms.
	''' Errors in a sub area skip the rest of that sub area.
	''' </summary>
	Private Function GetAreaActualHeight(ByVal Area As AreaBase) As Integer
		Dim ActualHeight As Integer = 0
		If Area.Visible(Area.Report.EvaluateClassInstance, Area.DataRow) Then
			If Not Area.HeightCanGrow Then
				ActualHeight = Area(Area.Report.EvaluateClassInstance, Area.DataRow)
			Else
				Dim FieldHeight As Integer = 0
				For Each SubArea As SubArea In Area.SubAreas
					Try
						For Each DisplayObject As DisplayObject In SubArea.DisplayObjects
							Select Case DisplayObject.DisplayObjectType
								Case DisplayObjectTypeEnum.DataField,
								   DisplayObjectTypeEnum.TextField,
								   DisplayObjectTypeEnum.SummaryField,
								   DisplayObjectTypeEnum.LocalField,
								   DisplayObjectTypeEnum.SpecialField
									ResolveGreaterValue(FieldHeight, DisplayObject.VertOffset + GetActualFieldHeight(Area, DisplayObject))
								Case DisplayObjectTypeEnum.Shape
									Dim BasicShape As BasicShape = DisplayObject
									If SubArea.Name = BasicShape.BottomSubArea Then
										ResolveGreaterValue(FieldHeight, DisplayObject.VertOffset + DisplayObject.Height)
									Else
										ResolveGreaterValue(FieldHeight, DisplayObject.VertOffset)
									End If
								Case DisplayObjectTypeEnum.SubReport
									ResolveGreaterValue(FieldHeight, GetSegmentActualHeight(CType(DisplayObject, SubReport).InsightSubReport))
								Case DisplayObjectTypeEnum.Image
									ResolveGreaterValue(FieldHeight, ((DisplayObject).VertOffset + DisplayObject.Height))
							End Select
						Next
					Catch
					End Try
				Next
				ActualHeight = FieldHeight
			End If
		End If
		Return ActualHeight
	End Function

	''' <summary>
	''' Only a visible, non-null, unformatted String field that may grow is measured. Its wrapped
	''' height uses the same line counting as CreateBaseFieldLabel and is never less than the design
	''' height.
	''' </summary>
	Private Function GetActualFieldHeight(ByVal Area As AreaBase, ByVal Field As BaseField) As Integer
		Dim ActualHeight As Integer = 0
		If Field.Visible(Area.Report.EvaluateClassInstance, Area.DataRow) Then
			ActualHeight = Field.Height
			If Not Me.GetFieldEvaluatedData(Field, Area.DataRow) Is DBNull.Value AndAlso
								Field.Format = "" AndAlso
								Field.DataType Is GetType(String) AndAlso
								Field.HeightCanGrow Then
				Dim RowWidth As Integer = Field.Width
				If Field.WidthCanGrow Then
					RowWidth = Me.Design.PageWidth - Me.Design.RightMargin - Field.HorizOffset
				End If
				Dim TotalHeight As Integer = 0
				For Each Text As String In Me.GetFieldEvaluatedData(Field, Area.DataRow).ToString.Split(Chr(13))
					Dim CellSize As VisualSize = InsightFunctions.GetTextSize(Text, Field.FontFamilyName, Field.FontSize, Field.FontStyle, Field.FontWeight)
					TotalHeight += CellSize.Height * (((CellSize.Width - 1) \ RowWidth) + 1)
				Next
				If Field.Height > TotalHeight Then TotalHeight = Field.Height
				ActualHeight = TotalHeight
			End If
		End If
		Return ActualHeight
	End Function

	''' <summary>
	''' Totals header, all details, footer and, recursively, every child band. The keep-together
	''' checks compare this total with the space left on the page.
	''' </summary>
	Private Function GetSegmentActualHeight(ByVal SegmentBase As SegmentBase) As Integer
		Dim ActualHeight As Integer = 0
		ActualHeight += GetAreaActualHeight(SegmentBase.Header)
		For Each Detail As Detail In SegmentBase.Details
			ActualHeight += GetAreaActualHeight(Detail)
		Next
		ActualHeight += GetAreaActualHeight(SegmentBase.Footer)
		For Each Band As Band In SegmentBase.ChildBands
			ActualHeight += GetSegmentActualHeight(Band)
		Next
		Return ActualHeight
	End Function

	''' <summary>
	''' Checks the band and then only its first-child chain, matching how bands are generated.
	''' </summary>
	Private Function SegmentContainsNewPage(ByVal Band As Band) As Boolean
		If Band.NewPage Then
			Return True
		Else
			If Band.ChildBands.Count Then
				Return SegmentContainsNewPage(Band.ChildBands(0))
			Else
				Return False
			End If
		End If
	End Function

	''' <summary>
	''' Local, formula, summary and text fields return the value stored by EvaluateAreaFields. Data
	''' and special fields are evaluated now against the given row.
	''' </summary>
	Private Function GetFieldEvaluatedData(ByVal DisplayObject As DisplayObject, ByVal DataItem As DataRow) As Object

		Dim DataValue As Object = Nothing
		Select Case DisplayObject.DisplayObjectType
			Case DisplayObjectTypeEnum.LocalField
				DataValue = CType(DisplayObject, LocalField).DataValue
			Case DisplayObjectTypeEnum.FormulaField
				DataValue = CType(DisplayObject, FormulaField).DataValue
			Case DisplayObjectTypeEnum.DataField
				DataValue = Me.EvaluateField(DisplayObject, DataItem, False)
			Case DisplayObjectTypeEnum.SummaryField
				Dim DField As SummaryField = DisplayObject
				DataValue = DField.DataValue
			Case DisplayObjectTypeEnum.TextField
				DataValue = CType(DisplayObject, TextField).DataValue
			Case DisplayObjectTypeEnum.SpecialField
				DataValue = Me.EvaluateField(DisplayObject, DataItem, False)
		End Select
		Return DataValue
	End Function

	''' <summary>
	''' Produces a value ready to place in a DataView filter. Strings, dates and GUIDs are quoted
	''' with inner quotes doubled, so a'b becomes 'a''b'. A missing column gives "".
	''' </summary>
	Private Function GetLinkedDataColumnValue(ByVal FieldName As String, ByVal DataItem As DataRow) As String
		Dim Value As String = ""
		If DataItem.Table.Columns.Contains(FieldName) Then
			Dim DataColumn As DataColumn = DataItem.Table.Columns(FieldName)
			If DataColumn.DataType Is GetType(Date) Or
							DataColumn.DataType Is GetType(Guid) Or
							DataColumn.DataType Is GetType(String) Then
				Value = "'" & DataItem.Item(FieldName).ToString.Replace("'", "''") & "'"
			Else
				Value = DataItem.Item(FieldName).ToString
			End If
		End If
		Return Value
	End Function

	''' <summary>
	''' Loads the row into the evaluation instance with the field's segment, then reads the value
	''' for the field's kind. Local fields come from a property of the primary report's instance,
	''' and formula fields from a method of the field's own report instance. Failures give "Field
	''' cannot be resolved", and FormatEvaluatedValue quotes string, date and GUID values.
	''' </summary>
	Private Function EvaluateField(ByVal DisplayObject As DisplayObject, ByVal DataRow As DataRow, ByVal FormatEvaluatedValue As Boolean) As Object
		If Not DataRow Is Nothing Then DisplayObject.Report.EvaluateClassInstance.GetType().GetMethod("LoadDataItem").Invoke(DisplayObject.Report.EvaluateClassInstance, New Object() {DataRow, DisplayObject.Parent.Parent.Parent})
		Dim Value As Object = Nothing
		Select Case DisplayObject.DisplayObjectType
			Case DisplayObjectTypeEnum.LocalField
				Dim DField As LocalField = DisplayObject
				Try
					Value = DisplayObject.Report.PrimaryReport().EvaluateClassInstance.GetType().GetProperty(DField.LocalFieldName).GetValue(DisplayObject.Report.PrimaryReport().EvaluateClassInstance)
				Catch ex As Exception
					Value = "Field cannot be resolved"
				End Try
				If FormatEvaluatedValue Then
					If Me.Design.asReport.LocalFieldDefinitions.Item(DisplayObject.Name).DataType Is GetType(Date) Or
					   Me.Design.asReport.LocalFieldDefinitions.Item(DisplayObject.Name).DataType Is GetType(Guid) Or
					   Me.Design.asReport.LocalFieldDefinitions.Item(DisplayObject.Name).DataType Is GetType(String) Then
						Value = "'" & Value + "'"
					End If
				End If
			Case DisplayObjectTypeEnum.FormulaField
				Dim DField As FormulaField = DisplayObject
				Try
					Value = DisplayObject.Report.EvaluateClassInstance.GetType().GetMethod(DField.FormulaName).Invoke(DisplayObject.Report.EvaluateClassInstance, Nothing)
				Catch ex As Exception
					Value = "Field cannot be resolved"
				End Try
				If FormatEvaluatedValue Then
					If Me.Design.FormulaFieldDefinitions.Item(DisplayObject.Name).DataType Is GetType(Date) Or
								 Me.Design.FormulaFieldDefinitions.Item(DisplayObject.Name).DataType Is GetType(Guid) Or
								 Me.Design.FormulaFieldDefinitions.Item(DisplayObject.Name).DataType Is GetType(String) Then
						Value = "'" & Value + "'"
					End If
				End If
			Case DisplayObjectTypeEnum.SummaryField
				Value = CType(DisplayObject, SummaryField).DataValue
			Case DisplayObjectTypeEnum.DataField
				Dim DField As DataField = DisplayObject
				Select Case DField.DataColumn.ToLower
					Case "__currentdate"
						Value = String.Format("{0:dd-MMM-yy}", Date.Now.Date)
					Case "__currentdatetime"
						Value = String.Format("{0:dd-MMM-yy hh: mm}", Date.Now.Date)
					Case Else
						' Without a row, the column name itself is returned as the value.
						If Not DataRow Is Nothing Then
							Try
								If DataRow.Table.Columns.Contains(DField.DataColumn) Then
									Value = DataRow(DField.DataColumn)
								Else
									Value = "Field cannot be resolved"
								End If
								' XML values are read as a root whose children each hold label and
								' value elements. For example, two children labelled A with 1 and
								' B with 2 give "A : 1", a blank line, then "B : 2".
								If DField.isXML Then
									If Value Is Nothing OrElse Value Is DBNull.Value Then
										Value = ""
									ElseIf Not Value = "" Then
										Dim DisplayText As String = ""
										Dim XElement As Xml.Linq.XElement = Xml.Linq.XElement.Parse(Value).FirstNode
										Do While Not XElement Is Nothing
											Dim LineElement As Xml.Linq.XElement = XElement.FirstNode
											Dim TextLabel As String = ""
											Dim TextValue As String = ""
											Do While Not LineElement Is Nothing
												Dim NextName As String = LineElement.Name.LocalName
												If NextName = "label" Then
													TextLabel = LineElement.Value
												ElseIf NextName = "value" Then
													TextValue = LineElement.Value
												End If
												LineElement = LineElement.NextNode
											Loop
											If Not DisplayText = "" Then DisplayText &= vbCrLf & vbCrLf
											DisplayText &= TextLabel & " : " & TextValue
											XElement = XElement.NextNode
										Loop
										Value = DisplayText
									End If
								End If

								If FormatEvaluatedValue Then
									If DataRow.Table.Columns.Item(DField.DataColumn).DataType Is GetType(Date) Or
											   DataRow.Table.Columns.Item(DField.DataColumn).DataType Is GetType(Guid) Or
											   DataRow.Table.Columns.Item(DField.DataColumn).DataType Is GetType(String) Then
										Value = "'" & Value + "'"
									End If
								End If
							Catch ex As Exception
								Value = "Field cannot be resolved"
							End Try
						Else
							Value = DField.DataColumn
						End If
				End Select
			Case DisplayObjectTypeEnum.SpecialField
				Select Case CType(DisplayObject, SpecialField).SpecialFieldType
					Case SpecialFieldTypeEnum.CurrentDate
						If CType(DisplayObject, SpecialField).Format = "" Then
							Value = String.Format("{0:dd-MMM-yy}", Date.Now.Date)
						Else
							' A custom format is applied to the current date and time, so time
							' parts in the format show the real time.
							Value = String.Format("{0:" & CType(DisplayObject, SpecialField).Format & "}", Date.Now)
						End If
				End Select
		End Select
		Return Value
	End Function

	''' <summary>
	''' Repeatedly replaces the first {Name} with a column value, a local or formula field, or a
	''' current-date keyword; unknown names give "". An empty value also removes the spaces after it
	''' and a following CR LF, so "{Line2}" followed by a new line and "Town" becomes "Town". Stops
	''' when no "{" is left or a "}" comes before it.
	''' </summary>
	Private Function GetEmbeddedValues(ByVal FieldParentReport As InsightReportBase, ByVal Segment As SegmentBase, ByVal FieldData As String, ByVal DataRow As DataRow) As String
		If DataRow Is Nothing Then Return FieldData
		Do
			Dim StartPos As Integer = 0
			Dim EndPos As Integer = 0
			Dim FieldName As String = ""
			Dim PreceedingString As String = ""
			Dim FollowingString As String = ""
			StartPos = FieldData.IndexOf("{")
			If StartPos < 0 Then Exit Do
			EndPos = FieldData.IndexOf("}")
			If EndPos < StartPos Then Exit Do
			FieldName = FieldData.Substring(StartPos + 1, EndPos - StartPos - 1)
			PreceedingString = FieldData.Substring(0, StartPos)
			FollowingString = FieldData.Substring(EndPos + 1)

			Try
				Dim FieldValue As String = ""
				If DataRow.Table.Columns.Contains(FieldName) Then
					If Not DataRow.Item(FieldName) Is DBNull.Value Then
						FieldValue = DataRow.Item(FieldName)
					End If
				Else
					Dim EvaluateType As Type
					If Me.Report.LocalFieldDefinitions.ContainsKey(FieldName) Then
						Try
							EvaluateType = Me.Report.PrimaryReport.EvaluateClassInstance.GetType()
							' The unqualified Report refers to this view model's generated report,
							' the same one checked for local fields just above.
							If Not DataRow Is Nothing Then Call EvaluateType.GetMethod("LoadDataItem").Invoke(Report.PrimaryReport.EvaluateClassInstance, New Object() {DataRow, Segment})
							FieldValue = EvaluateType.GetProperty(FieldName).GetValue(Report.PrimaryReport.EvaluateClassInstance)
						Catch ex As Exception
							FieldValue = "Field cannot be resolved"
						End Try
					ElseIf Me.Report.FormulaFieldDefinitions.ContainsKey(FieldName) Then
						Try
							EvaluateType = FieldParentReport.EvaluateClassInstance.GetType()
							If Not DataRow Is Nothing Then Call EvaluateType.GetMethod("LoadDataItem").Invoke(FieldParentReport.EvaluateClassInstance, New Object() {DataRow, Segment})
							FieldValue = EvaluateType.GetMethod(FieldName).Invoke(FieldParentReport.EvaluateClassInstance, Nothing)
						Catch ex As Exception
							FieldValue = "Field cannot be resolved"
						End Try
					Else
						Select Case FieldName.ToLower
							Case "__currentdate"
								FieldValue = String.Format("{0:dd-MMM-yy}", Date.Now)
							Case "__currentdatetime"
								FieldValue = String.Format("{0:dd-MMM-yy hh:mm}", Date.Now)
						End Select
					End If
				End If
				' Every pass removes one placeholder, either by substitution or by deletion, so
				' the loop always moves forward.
				If FieldValue = "" Then
					FollowingString = FollowingString.TrimStart(" ")
					If FollowingString.Length > 0 Then
						If AscW(FollowingString) = 13 Then
							FieldData = PreceedingString & FollowingString.Substring(2)
						Else
							FieldData = PreceedingString & FollowingString
						End If
					Else
						FieldData = PreceedingString & FollowingString
					End If
				Else
					FieldData = PreceedingString & FieldValue & FollowingString
				End If
			Catch ex As Exception
				BaseViewModel.DisplayErrorMessage(ex.Message, "Get Embedded Values", True)
				Exit Do
			End Try
		Loop
		Return FieldData
	End Function

	''' <summary>
	''' Finds the named summary field in the segment's report, finds the segment it summarises, and
	''' returns the computed value as a Double.
	''' </summary>
	Public Function SummaryFieldCallBack(ByVal Segment As SegmentBase, ByVal SummaryFieldName As String) As Double
		Dim SummaryField As SummaryField = InsightFunctions.FindDisplayObject(Segment.Report, SummaryFieldName)
		Return Me.GetBandSummary(FindSummaryFieldSegment(Segment, SummaryField), SummaryField)
	End Function

	''' <summary>
	''' Search order: the segment itself, then the report for "__Report", then down the first-child
	''' chain, then up through the parents. If none matches, the starting segment is used.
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
	''' When the summarised field sits in the segment's header or footer, that single object's value
	''' is returned; Count gives 1 and Max or Min gives 0. Otherwise child bands are combined, or,
	''' with no children, the details are scanned. Average divides the total by the number of detail
	''' sub areas. For example, values 4 and 6 in two single-sub-area details give 5.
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
		' Child results are combined: Count and Sum add them, Max and Min keep the extreme, and
		' Average averages the children's averages. For example, child averages 5 and 7 give 6,
		' whatever their row counts.
		If Not Segment.ChildBands.Count = 0 Then
			For Each ChildBand As Band In Segment.ChildBands
				Try
					Select Case SummaryField.FieldSummaryType
						Case FieldSummaryTypeEnum.Count
							SummaryValue = SummaryValue + Me.GetBandSummary(ChildBand, SummaryField)
						Case FieldSummaryTypeEnum.Sum
							SummaryValue = SummaryValue + Me.GetBandSummary(ChildBand, SummaryField)
						Case FieldSummaryTypeEnum.Ave
							CountValue += 1
							AveCount += Me.GetBandSummary(ChildBand, SummaryField)
						Case FieldSummaryTypeEnum.Max
							Dim TempMax As Double = Me.GetBandSummary(ChildBand, SummaryField)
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
									' A value that does not beat the current maximum jumps past
									' the rest of this sub area's display objects to the next sub
									' area.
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

	''' <summary>
	''' Raises CurrentValue to NewValue when NewValue is larger; callers use it to track running
	''' maximum heights.
	''' </summary>
	Private Sub ResolveGreaterValue(ByRef CurrentValue As Integer, ByVal NewValue As Integer)
		If NewValue > CurrentValue Then CurrentValue = NewValue
	End Sub

	''' <summary>
	''' Named formats come first: "hoursminutes" turns minutes into two-digit hours and minutes, so
	''' 135 gives "02:15". Yes/no, on/off and true/false map Booleans and show DBNull as "". Dates
	''' use the format directly, a trailing % multiplies by 100, DBNull decimals format as zero, and
	''' numbers format as Decimal. Any failure falls back to the value's text or "ERROR".
	''' </summary>
	Private Function FormatData(ByVal Field As BaseField, ByVal FieldData As Object) As String
		'Formats the Text Field value 
		Try
			Select Case Field.Format.ToLower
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
			' Callers reach this only with a non-empty format, so the last character always
			' exists. For example, "0.0%" with 0.125 gives "12.5%".
			If Field.Format.Substring(Field.Format.Length - 1, 1) = "%" Then
				Try
					Dim vFieldData As Double = CDbl(FieldData) * 100
					Return String.Format("{0:" & Field.Format.Substring(0, Field.Format.Length - 1) & "}%", vFieldData)
				Catch ex As Exception
					Return "Invalid % Value"
				End Try
			End If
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
	''' Builds a canvas font string such as "italic bold 12px Arial". The size is written in pixels
	''' exactly as stored.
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
	''' Builds an SVG style attribute with the font family, the size in points, the fill colour,
	''' then any decoration, italic or oblique style, and bold weight, each separated by a
	''' semicolon.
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
	''' Seven-character colours such as "#FF0000" and names without # pass through unchanged. Other
	''' # values drop the two characters after #, so "#80FF0000" becomes "#FF0000".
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

#End Region
End Class
