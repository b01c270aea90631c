' Implements the IInsightWindowLoader service: popping out an insight window, closing the tracked
' dialog, and printing. For Report documents, Print builds a PrintTicket from the design's page
' size and orientation and applies it to the dialog and queue. It then shows the WPF PrintDialog.
' On confirmation it hands an InsightPaginator, carrying the dialog's range choice, to
' PrintDocument and clears ProgressStage afterwards.
Imports Tortenix.Xperios.ViewModels

Imports System.Printing
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Xps
Imports System.IO.Packaging
Imports System.Windows.Xps.Packaging
Imports System.Windows.Markup
Imports Infragistics.Windows
Imports Tortenix.Xperios.Core

Public Class InsightWindowLoader : Implements IInsightWindowLoader

    ''' <summary>
    ''' Shared across all instances. Because it is typed Object, the Close call in CloseDialogWindow
    ''' is late-bound.
    ''' </summary>
    Private Shared CurrentDialog As Object

    Public Sub CloseDialogWindow() Implements IInsightWindowLoader.CloseDialogWindow


        If Not CurrentDialog Is Nothing Then
            CurrentDialog.Close()
            CurrentDialog = Nothing
        End If

    End Sub

    Public Sub DisplayInsightWindow(ByVal InsightViewModel As Object) Implements IInsightWindowLoader.DisplayInsightWindow
        Dim Popout As New winInsightPopout
        Popout.Display(InsightViewModel)
    End Sub

    Public Sub Print(PrintViewModel As Object, ByVal SectionIDX As Integer) Implements IInsightWindowLoader.Print

        ' Implicit conversion from Object, so a view model of another type fails here at run time.
        Dim IVM As ViewModels.InsightViewModel = PrintViewModel

        Dim ThePrintTicket As PrintTicket = Nothing

        ' Only Report documents build a ticket here; otherwise the paginator size below is read
        ' from the dialog's ticket.
        Select Case IVM.CurrentInsightDocumentViewModel.TortenixDocumentType
            Case ViewModels.IInsightDocumentViewModel.TortenixDocumentTypeEnum.Report
                Dim RVM As ViewModels.InsightDocumentReportViewModel = IVM.CurrentInsightDocumentViewModel
                Dim O As Printing.PageOrientation = PageOrientation.Portrait

                Dim PS As ViewModels.PageSizes.PageSizeDefinition = ViewModels.PageSizes.PageSizeDefinitions(RVM.Design.PageSizeName)
                Dim PMS As New PageMediaSize(PS.PageWidth, PS.PageHeight)


                If RVM.Design.PageOrientation = TortenixCoreEnums.PageOrientationEnum.Landscape Then
                    O = PageOrientation.Landscape
                    ' Landscape swaps width and height, so a design page 800 wide by 1100 high
                    ' becomes 1100 by 800.
                    PMS = New PageMediaSize(PS.PageHeight, PS.PageWidth)
                End If


                ThePrintTicket = New PrintTicket With {.Duplexing = Duplexing.OneSided, .OutputColor = OutputColor.Color, .PageOrientation = O, .PageMediaSize = PMS, .InputBin = InputBin.AutoSelect}
        End Select


        ' The ticket goes onto the dialog and onto the queue's user and default tickets, both
        ' before showing and again after confirmation.
        Dim PD As New PrintDialog() With {.PrintQueue = Nothing, .PrintTicket = ThePrintTicket}

        PD.PrintQueue.UserPrintTicket = ThePrintTicket
        PD.PrintQueue.DefaultPrintTicket = ThePrintTicket

        ' These options let the user pick the current page or a page range; PD.PageRangeSelection
        ' and PD.PageRange carry the choice into InsightPaginator.
        PD.CurrentPageEnabled = True
        PD.UserPageRangeEnabled = True

        Dim Result = PD.ShowDialog

        If Result = True Then
            PD.PrintQueue.UserPrintTicket = ThePrintTicket
            PD.PrintQueue.DefaultPrintTicket = ThePrintTicket

            Console.WriteLine("Window Loader - Thread Is " & System.Threading.Thread.CurrentThread.ManagedThreadId)

            ' Non-Report documents have no ticket of their own, so the dialog's ticket supplies
            ' the page size.
            If ThePrintTicket Is Nothing Then
                ThePrintTicket = PD.PrintTicket
            End If

            ' PageMediaSize Width and Height are nullable, and .Value throws if the ticket carries
            ' no size.
            Dim P As InsightPaginator = New InsightPaginator(IVM, SectionIDX, New Size(ThePrintTicket.PageMediaSize.Width.Value, ThePrintTicket.PageMediaSize.Height.Value), PD.PageRangeSelection, PD.PageRange)
            PD.PrintDocument(P, IVM.CurrentInsightDocumentViewModel.DocumentName)
            ' Clears the "Printing Page" text that GetPage left on the view model.
            IVM.ProgressStage = ""
        End If

    End Sub

End Class
