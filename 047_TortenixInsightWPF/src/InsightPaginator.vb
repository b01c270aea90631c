' Feeds pages of the current report document to WPF printing, one page per GetPage call. The
' constructor records the view model, a section index, the page size and the print dialog's range
' choice. PageCount and GetPage both read the current document's data list, so that list and its
' page counts must not change while printing. GetPage turns the printer's zero-based page number
' into a render page, binds a new report view to it, lays the view out at page size and wraps it
' as a DocumentPage.
#Region "Imports"

Imports Tortenix.Core.ViewModels
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports System.Windows
Imports Tortenix.Xperios.ViewModels
#End Region

Public Class InsightPaginator
	Inherits DocumentPaginator

#Region "Declarations"

	''' <summary>
	''' Index into the document's data list; -1 means every section is printed back to back.
	''' </summary>
	Private SectionIDX As Integer
	Private InsightViewModel As InsightViewModel
	Private PageNo As Integer
	Private printCanvas As New Canvas()
	Private PageRange As PageRange
	Private PageRangeSelection As PageRangeSelection
	Private m_PageSize As Size

#End Region

#Region "Constructors"

	Public Sub New(InsightViewModel As InsightViewModel, SectionIDX As Integer, PageSize As Size, PageRangeSelection As PageRangeSelection, PageRange As PageRange)

		Me.InsightViewModel = InsightViewModel
		Me.SectionIDX = SectionIDX
		Me.PageSize = PageSize
		Me.PageRangeSelection = PageRangeSelection
		Me.PageRange = PageRange
	End Sub

#End Region

#Region "Methods"

	Public Overrides Function GetPage(pageNumber As Integer) As DocumentPage
		Dim PageToRender As Integer = 0
		' UserPages offsets by the range start, so with PageFrom 3 the printer's page 0 becomes
		' PageToRender 2. CurrentPage prints the report's PageNo whatever page number is asked
		' for.
		Select Case PageRangeSelection
			Case PageRangeSelection.AllPages
				PageToRender = pageNumber

			Case PageRangeSelection.CurrentPage
				PageToRender = CType(InsightViewModel.CurrentDocument, InsightDocumentReportViewModel).PageNo

			Case PageRangeSelection.UserPages
				PageToRender = pageNumber + Me.PageRange.PageFrom - 1
		End Select

		Dim InsightRenderPage As InsightRenderPage = Nothing

		If Me.SectionIDX = -1 Then

			Dim PageCounter As Integer = 0

			' Walks the sections, adding up page counts until the target falls inside one. With
			' sections of 3 and 5 pages and PageToRender 4, the first section is skipped (counter
			' 3) and page 4-3=1 of the second is chosen. A target past the last page leaves
			' InsightRenderPage as Nothing.
			For Each InsightDocumentData In CType(InsightViewModel.CurrentDocument, InsightDocumentReportViewModel).InsightDocumentDataList
				If PageCounter + InsightDocumentData.InsightRenderDocument.Pages.Count > PageToRender Then
					InsightRenderPage = InsightDocumentData.InsightRenderDocument.Pages(PageToRender - PageCounter)
					Exit For
				End If
				PageCounter += InsightDocumentData.InsightRenderDocument.Pages.Count

			Next
		Else

			InsightRenderPage = CType(InsightViewModel.CurrentDocument, InsightDocumentReportViewModel).InsightDocumentDataList(Me.SectionIDX).InsightRenderDocument.Pages(PageToRender)

		End If


		Dim ReportView As New InsightReportView()
		ReportView.DataContext = InsightRenderPage



		' Measure and arrange the report view
		' Otherwise you get an empty document
		Dim PageWidth = Me.PageSize.Width
		Dim pageHeight = Me.PageSize.Height


		ReportView.Measure(New Size(PageWidth, pageHeight))
		ReportView.Arrange(New Rect(-10, -10, PageWidth, pageHeight))

		' Forces any pending layout to finish before the view is captured as the page visual.
		ReportView.UpdateLayout()

		Dim page As New DocumentPage(ReportView, Me.PageSize, New Rect(New Size(0, 0)), New Rect(New Size(PageWidth, pageHeight)))

		' Shows the printer's one-based count, not the rendered page index.
		InsightViewModel.ProgressStage = "Printing Page " & pageNumber + 1
		Return page
	End Function


	' Override the IsPageCountValid property
	Overrides ReadOnly Property IsPageCountValid() As Boolean
		Get
			Return True
		End Get
	End Property

	' Override the PageCount property
	Public Overrides ReadOnly Property PageCount() As Integer
		Get
			' Must agree with the mapping in GetPage. A user range is inclusive, so PageFrom 2 to
			' PageTo 4 gives 3 pages.
			Select Case Me.PageRangeSelection
				Case PageRangeSelection.AllPages
					If Me.SectionIDX = -1 Then
						Dim TotalPageCounter As Integer = 0
						' Need to work out Number of pages for all sections
						For Each InsightDocumentData In CType(InsightViewModel.CurrentDocument, InsightDocumentReportViewModel).InsightDocumentDataList

							TotalPageCounter += InsightDocumentData.InsightRenderDocument.Pages.Count

						Next
						Return TotalPageCounter
					Else
						Return CType(InsightViewModel.CurrentDocument, InsightDocumentReportViewModel).InsightDocumentDataList(Me.SectionIDX).InsightRenderDocument.Pages.Count
					End If

				Case PageRangeSelection.CurrentPage
					Return 1

				Case PageRangeSelection.UserPages
					Return Me.PageRange.PageTo - Me.PageRange.PageFrom + 1

				Case Else
					Return 1
			End Select

		End Get
	End Property

	Public Overloads Overrides Property PageSize As Size
		Get
			Return m_PageSize
		End Get
		Set(value As Size)
			m_PageSize = value
		End Set
	End Property

	' Override the Source property
	Public Overrides ReadOnly Property Source() As IDocumentPaginatorSource
		Get
			Return Nothing
		End Get
	End Property

#End Region

End Class
