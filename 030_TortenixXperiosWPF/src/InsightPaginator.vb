' Feeds WPF printing one page at a time from the rendered pages of the current report in an
' InsightViewModel. The section index, page size and the print dialog's range choice are fixed at
' construction. PageCount tells the print system how many pages to request. GetPage maps each
' requested zero-based number onto a rendered page, either across all sections joined end to end
' or within one section. It lays that page out in a fresh InsightDocumentPageDisplayView and
' reports progress back to the view model.
Imports System.Windows.Documents
Imports System.Windows
Imports System.Windows.Controls

Public Class InsightPaginator : Inherits DocumentPaginator
    ''' <summary>
    ''' -1 means all sections joined in list order; any other value indexes InsightDocumentDataList
    ''' directly.
    ''' </summary>
    Dim SectionIDX As Integer
    Dim InsightViewModel As ViewModels.InsightViewModel

    Dim PageNo As Integer

    Dim printCanvas As New Canvas
    Dim PageRange As PageRange
    Dim PageRangeSelection As PageRangeSelection


    ''' <summary>
    ''' CurrentInsightDocumentViewModel must be an InsightDocumentReportViewModel, because every
    ''' DirectCast below throws InvalidCastException otherwise.
    ''' </summary>
    Public Sub New(ByVal InsightViewModel As ViewModels.InsightViewModel, ByVal SectionIDX As Integer, ByVal PageSize As Size,
                   ByVal PageRangeSelection As PageRangeSelection, ByVal PageRange As PageRange)
        Me.InsightViewModel = InsightViewModel
        Me.SectionIDX = SectionIDX
        Me.PageSize = PageSize
        Me.PageRangeSelection = PageRangeSelection
        Me.PageRange = PageRange

    End Sub

    Public Overrides Function GetPage(ByVal pageNumber As Integer) As DocumentPage


        ' Converts the print system's zero-based pageNumber into a zero-based rendered page index.
        ' For UserPages with PageFrom 3, pageNumber 0 becomes 2, the third page.
        Dim ActualPageNo As Integer = 0
        Select Case PageRangeSelection
            Case PageRangeSelection.AllPages
                ActualPageNo = pageNumber
            Case PageRangeSelection.CurrentPage
                ' CurrentPage ignores pageNumber and uses the view model's PageNo; PageCount is 1
                ' in this mode, so only one page is requested.
                ActualPageNo = DirectCast(Me.InsightViewModel.CurrentInsightDocumentViewModel, ViewModels.InsightDocumentReportViewModel).PageNo
            Case PageRangeSelection.UserPages
                ActualPageNo = pageNumber + Me.PageRange.PageFrom - 1
            Case PageRangeSelection.SelectedPages
                ActualPageNo = pageNumber + Me.PageRange.PageFrom - 1
        End Select

        Dim InsightRenderPage As ViewModels.InsightRenderPage = Nothing

        ' Walks the sections, adding up page counts until the target page falls inside one. With
        ' sections of 4 and 3 pages and ActualPageNo 5, the count first becomes 4, then 4+3 > 5
        ' selects index 1 of the second section. Past the total, InsightRenderPage stays Nothing.
        If SectionIDX = -1 Then
            Dim CurrentPageCount As Integer = 0
            For Each InsightDocumentData In DirectCast(Me.InsightViewModel.CurrentInsightDocumentViewModel, ViewModels.InsightDocumentReportViewModel).InsightDocumentDataList
                If CurrentPageCount + InsightDocumentData.InsightRenderDocument.Pages.Count > ActualPageNo Then
                    InsightRenderPage = InsightDocumentData.InsightRenderDocument.Pages(ActualPageNo - CurrentPageCount)
                    Exit For
                Else


                    CurrentPageCount += InsightDocumentData.InsightRenderDocument.Pages.Count
                End If

            Next
        Else
            InsightRenderPage = DirectCast(Me.InsightViewModel.CurrentInsightDocumentViewModel, ViewModels.InsightDocumentReportViewModel).InsightDocumentDataList.Item(SectionIDX).InsightRenderDocument.Pages(ActualPageNo)
        End If

        Dim InsightDocumentPageDisplayView As New InsightDocumentPageDisplayView With {.DataContext = InsightRenderPage}



        Dim Width As Double = Me.PageSize.Width
        Dim Height As Double = Me.PageSize.Height


        ' The view is not in any visual tree, so layout must be forced by hand before it is
        ' printed. Arranging at -10,-10 shifts the content 10 units up and left.
        InsightDocumentPageDisplayView.Measure(New Size(Width, Height))
        InsightDocumentPageDisplayView.Arrange(New Rect(-10, -10, Width, Height))
        InsightDocumentPageDisplayView.UpdateLayout()

        ' The bleed box is empty at the origin, and the content box covers the whole page size.
        Dim Page As New DocumentPage(InsightDocumentPageDisplayView, Me.PageSize, New Rect(New Size(0, 0)), New Rect(New Size(Width, Height)))
        ' & binds looser than +, so this shows pageNumber + 1: the first page reads "Printing Page
        ' 1".
        Me.InsightViewModel.ProgressStage = "Printing Page " & pageNumber + 1
        Return Page

    End Function

    ''' <summary>
    ''' Always true, because PageCount is computed on demand from the view model rather than built
    ''' up during layout.
    ''' </summary>
    Public Overrides ReadOnly Property IsPageCountValid As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' UserPages gives an inclusive count, so PageFrom 2 and PageTo 5 give 4. SelectedPages falls
    ''' through to Case Else and yields 1.
    ''' </summary>
    Public Overrides ReadOnly Property PageCount As Integer
        Get
            Dim pages As Integer


            Select Case PageRangeSelection
                Case PageRangeSelection.AllPages
                    If Me.SectionIDX = -1 Then
                        Dim CurrentPageCount As Integer = 0
                        For Each InsightDocumentData In DirectCast(Me.InsightViewModel.CurrentInsightDocumentViewModel, ViewModels.InsightDocumentReportViewModel).InsightDocumentDataList
                            CurrentPageCount += InsightDocumentData.InsightRenderDocument.Pages.Count
                        Next

                        pages = CurrentPageCount
                    Else
                        pages = DirectCast(Me.InsightViewModel.CurrentInsightDocumentViewModel, ViewModels.InsightDocumentReportViewModel).InsightDocumentDataList.Item(SectionIDX).InsightRenderDocument.Pages.Count
                    End If
                Case PageRangeSelection.CurrentPage
                    pages = 1
                Case PageRangeSelection.UserPages
                    pages = Me.PageRange.PageTo - Me.PageRange.PageFrom + 1
                Case Else

                    pages = 1
            End Select
            Return pages
        End Get
    End Property

    Private m_PageSize As Size
    Public Overrides Property PageSize As Size
        Get
            Return m_PageSize
        End Get
        Set(ByVal value As Size)
            m_PageSize = value

        End Set

    End Property

    ''' <summary>
    ''' Returns Nothing: this paginator is handed straight to PrintDocument and is not tied to a
    ''' document source.
    ''' </summary>
    Public Overrides ReadOnly Property Source As Documents.IDocumentPaginatorSource
        Get
            Return Nothing
        End Get
    End Property

End Class
