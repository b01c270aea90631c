' Implements the window loader interface: closes a shared dialog, opens a pop-out window for a
' view model, and prints. Print builds a print ticket from the report design's page size and
' orientation when the current document is a report. It then shows the print dialog with
' current-page and page-range options. On confirmation it hands the dialog an InsightPaginator
' built from the chosen range, and afterwards clears the progress text that the paginator updates.
Imports Tortenix.Core.ViewModels


Imports System.Windows

Imports System.Windows.Media

Imports System.Windows.Controls

Imports System.Printing
Imports System.Windows.Markup
Imports Tortenix.Xperios.ViewModels

Public Class InsightWindowLoader
	Implements Core.ViewModels.IInsightWindowLoader


	''' <summary>
	''' Shared by every instance and closed through a late-bound call; it is cleared after closing,
	''' so a repeated call does nothing.
	''' </summary>
	Private Shared CurrentDialog As Object

	Public Sub CloseDialogWindow() Implements Core.ViewModels.IInsightWindowLoader.CloseDialogWindow

		If CurrentDialog IsNot Nothing Then

			CurrentDialog.Close()
			CurrentDialog = Nothing

		End If

	End Sub
	Public Sub DisplayInsightWindow(InsightViewModel As Object) Implements Core.ViewModels.IInsightWindowLoader.DisplayInsightWindow
		Dim newPopOut As New winInsightPopout
		newPopOut.Display(InsightViewModel)
	End Sub

	Public Sub Print(PrintViewModel As Object, SectionIDX As Integer) Implements Core.ViewModels.IInsightWindowLoader.Print

		Dim InsightViewModel As InsightViewModel = PrintViewModel

		Dim PrintTicket As PrintTicket = Nothing

		If InsightViewModel.CurrentDocument.TortenixDocumentType = IInsightDocumentViewModel.TortenixDocumentTypeEnum.Report Then
			Dim ReportViewModel As InsightDocumentReportViewModel = CType(InsightViewModel.CurrentDocument, InsightDocumentReportViewModel)
			'PrintTicket Orientation
			Dim PrintTicketOrientation = PageOrientation.Portrait


			Dim PageSize = PageSizes.PageSizeDefinitions(ReportViewModel.Design.PageSizeName)
			Dim PageMediaSize = New System.Printing.PageMediaSize(PageSize.PageWidth, PageSize.PageHeight)

			' Landscape swaps the media dimensions, so a 100 by 200 definition becomes 200 by 100.
			If ReportViewModel.Design.PageOrientation = Core.ViewModels.TortenixCoreEnums.PageOrientationEnum.Landscape Then
				PrintTicketOrientation = PageOrientation.Landscape
				PageMediaSize = New PageMediaSize(PageSize.PageHeight, PageSize.PageWidth)
			End If

			PrintTicket = New PrintTicket With {
				.Duplexing = Duplexing.OneSided,
				.OutputColor = OutputColor.Color,
				.PageOrientation = PrintTicketOrientation,
				.PageMediaSize = PageMediaSize,
				.InputBin = InputBin.AutoSelect
			}
		End If


		Dim dlg = New PrintDialog() With {
		.PrintQueue = Nothing,
		.PrintTicket = PrintTicket
	}

		dlg.PrintQueue.UserPrintTicket = PrintTicket
		dlg.PrintQueue.DefaultPrintTicket = PrintTicket

		dlg.CurrentPageEnabled = True
		dlg.UserPageRangeEnabled = True

		Dim printresult = dlg.ShowDialog()

		If printresult Then

			dlg.PrintQueue.UserPrintTicket = PrintTicket
			dlg.PrintQueue.DefaultPrintTicket = PrintTicket

			Console.WriteLine("Window Loader - Thread Is " & System.Threading.Thread.CurrentThread.ManagedThreadId)

			' The report ticket is used when one was built; other documents fall back to the
			' dialog's ticket for the page size.
			Dim MediaTicket As PrintTicket = If(PrintTicket, dlg.PrintTicket)
			Dim Paginator = New InsightPaginator(InsightViewModel, SectionIDX, New Size(MediaTicket.PageMediaSize.Width, MediaTicket.PageMediaSize.Height), dlg.PageRangeSelection, dlg.PageRange)

			' Runs the paginator's GetPage for each page in its PageCount.
			dlg.PrintDocument(Paginator, InsightViewModel.CurrentDocument.DocumentName)
			InsightViewModel.ProgressStage = ""
		Else

			'	print cancelled. Don't print
		End If


	End Sub

End Class
