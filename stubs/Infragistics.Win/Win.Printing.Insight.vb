' Stand-in for the print preview dialog (Infragistics.Win.Printing), the grid's print document
' (Infragistics.Win.UltraWinGrid.UltraGridPrintDocument), the application style manager
' (Infragistics.Win.AppStyling.StyleManager) and the status bar's progress format of the commercial
' WinForms control library, which can't be had: the preview is Windows Forms' own print preview
' dialog, the grid's print document prints the grid's visible columns and rows a line each, and the
' style manager keeps the library file it was asked to load (the stand-in controls draw in Windows
' Forms' own look); members the analysis designer of 046 calls.

Imports System.ComponentModel
Imports System.Drawing.Printing

Namespace Infragistics.Win.Printing

    Public Class UltraPrintPreviewDialog
        Inherits PrintPreviewDialog
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinGrid

    ''' <summary>Prints a grid: a header line of the visible columns' captions, then a line for each row that is not filtered out.</summary>
    Public Class UltraGridPrintDocument
        Inherits PrintDocument
        Private m_NextRow As Integer
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
        Public Property Grid As UltraGrid

        Protected Overrides Sub OnBeginPrint(e As PrintEventArgs)
            MyBase.OnBeginPrint(e)
            m_NextRow = 0
        End Sub

        Protected Overrides Sub OnPrintPage(e As PrintPageEventArgs)
            MyBase.OnPrintPage(e)
            If Grid Is Nothing OrElse Grid.DisplayLayout.Bands.Count = 0 Then Return
            Dim band = Grid.DisplayLayout.Bands(0)
            Dim cols = band.Columns.Where(Function(c) Not c.Hidden).OrderBy(Function(c) c.Header.VisiblePosition).ToList()
            Dim rows = Grid.Rows.Where(Function(r) Not r.Hidden AndAlso Not r.IsFilteredOut).ToList()
            Dim font = Grid.Font
            Dim y As Single = e.MarginBounds.Top
            Dim lineHeight = font.GetHeight(e.Graphics) + 2
            e.Graphics.DrawString(String.Join(vbTab, cols.Select(Function(c) If(c.Header.Caption, c.Key))), New Font(font, FontStyle.Bold), Brushes.Black, e.MarginBounds.Left, y)
            y += lineHeight
            While m_NextRow < rows.Count AndAlso y + lineHeight <= e.MarginBounds.Bottom
                Dim r = rows(m_NextRow)
                e.Graphics.DrawString(String.Join(vbTab, cols.Select(Function(c) r.Cells(c).Text)), font, Brushes.Black, e.MarginBounds.Left, y)
                y += lineHeight
                m_NextRow += 1
            End While
            e.HasMorePages = m_NextRow < rows.Count
        End Sub
    End Class

End Namespace

Namespace Infragistics.Win.AppStyling

    Public NotInheritable Class StyleManager
        Private Sub New()
        End Sub
        ''' <summary>The style library last loaded.</summary>
        Public Shared ReadOnly Property LoadedStyleLibrary As String
        Public Shared Sub Load(fileName As String)
            _LoadedStyleLibrary = fileName
        End Sub
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinStatusBar

    Partial Public Class ProgressBarInfo
        ''' <summary>The format of the progress text (the stand-in bar shows no text).</summary>
        Public Property PercentFormat As String
    End Class

End Namespace
