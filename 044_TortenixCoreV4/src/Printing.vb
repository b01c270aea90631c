' Sends label jobs to a printer as plain command text by two routes. ZebraPrint opens the printer
' path as a file through CreateFile and writes one command per line through a StreamWriter. An
' instance must go through StartWrite, then any number of Write calls, then EndWrite, and its
' shared helpers run that sequence once per job. RawPrinter and RawPrinter2 instead build the
' whole job in a StringBuilder and hand it to the Windows spooler in one WritePrinter call,
' wrapped by OpenPrinter, StartDocPrinter and StartPagePrinter and the matching End and Close
' calls. Every builder writes the same N, D15 and S1 lines first and P1 last, with barcode (B) and
' text (A) lines between.
Imports Tortenix
Imports System.Runtime.InteropServices

#Region "ZebraPrint"

' V 4.1 Completed SVC1-132 Future v4.0 TQ1-143 Printer coding to use s-curve ordering of synce connect to CORE for Zebra
''' <summary>
''' Printing using raw printed text
''' </summary>
''' <remarks>
''' Changes barcode to Code 128 B character encoding
''' Using printing with CreateFile in kernel32
''' </remarks>
Public Class ZebraPrint
    ''' <summary>
    ''' These are the Win32 CreateFile values for write-only access and for failing, rather than
    ''' creating, when the named device or file does not exist.
    ''' </summary>
    Const GENERIC_WRITE As Integer = &H40000000
    Const OPEN_EXISTING As Integer = 3


    ''' <summary>
    ''' Create file API imported from windows kernel32 DLL
    ''' </summary>
    ''' <param name="lpFileName"></param>
    ''' <param name="dwDesiredAccess"></param>
    ''' <param name="dwShareMode"></param>
    ''' <param name="lpSecurityAttributes"></param>
    ''' <param name="dwCreationDisposition"></param>
    ''' <param name="dwFlagsAndAttributes"></param>
    ''' <param name="hTemplateFile"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' notice the signature of this method has been revised from the orignal VB6 code
    '''   in the VB6 code Long was used type that represent 4 bytes  
    ''' </remarks>
    Private Declare Function CreateFile _
                Lib "kernel32" _
                Alias "CreateFileA" _
                    (ByVal lpFileName As String, _
                     ByVal dwDesiredAccess As Integer, _
                     ByVal dwShareMode As Integer, _
                     ByRef lpSecurityAttributes As Tortenix.CoreV4.ZebraPrint.SECURITY_ATTRIBUTES, _
                     ByVal dwCreationDisposition As Integer, _
                     ByVal dwFlagsAndAttributes As Integer, _
                     ByVal hTemplateFile As Integer) As Microsoft.Win32.SafeHandles.SafeFileHandle

    ''' <summary>
    ''' The only use is a freshly created instance passed to CreateFile, so all three fields are 0
    ''' when it is passed.
    ''' </summary>
    Structure SECURITY_ATTRIBUTES
        Private nLength As Integer
        Private lpSecurityDescriptor As Integer
        Private bInheritHandle As Integer
    End Structure

    ''' <summary>
    ''' This handle comes from CreateFile and is owned by the instance from StartWrite to EndWrite.
    ''' EndWrite closes it without checking, so EndWrite is only meant to follow a StartWrite call.
    ''' </summary>
    Dim _SafeFileHandle As Microsoft.Win32.SafeHandles.SafeFileHandle

    ''' <summary>
    ''' _fileWriter wraps _outFile, which wraps the handle. Both stay Nothing when StartWrite fails,
    ''' and Write and EndWrite test _fileWriter to skip the stream work in that case.
    ''' </summary>
    Dim _fileWriter As IO.StreamWriter
    Dim _outFile As IO.FileStream
    ''' <summary>
    ''' The CreateFileA alias passes printerPath as an ANSI string. Share mode 0 means no other
    ''' handle to the same path can be opened while this one is held.
    ''' </summary>
    Public Sub StartWrite(ByVal printerPath As String)
        Dim sa As New SECURITY_ATTRIBUTES
        '
        _SafeFileHandle = CreateFile(printerPath, GENERIC_WRITE, 0, sa, OPEN_EXISTING, 0, 0)
        '
        Try
            ' If CreateFile failed, the handle is invalid and this constructor throws. The catch
            ' turns that into the printer message and returns normally, so callers carry on with a
            ' Nothing writer.
            _outFile = New IO.FileStream(_SafeFileHandle, IO.FileAccess.Write)
            ' StreamWriter(Stream) encodes as UTF-8 without a byte order mark. ASCII command text
            ' gives the same bytes as the ANSI marshaling in RawPrinter; other characters may not.
            _fileWriter = New IO.StreamWriter(_outFile)
        Catch ex As Exception
            MessageBox.Show("Can not find printer.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    ''' <summary>
    ''' Each call becomes one command line ended by the writer's newline. Text is buffered until
    ''' EndWrite flushes it, and calls made after a failed StartWrite are dropped.
    ''' </summary>
    Public Sub Write(ByVal rawLine As String)
        If Not (_fileWriter Is Nothing) Then
            _fileWriter.WriteLine(rawLine)
        End If
    End Sub
    Public Sub EndWrite()
        Try
            ' Flush pushes the buffered lines to the device before Close. Closing the writer also
            ' closes _outFile, and the inner Finally repeats that close in case Flush or the
            ' writer's Close throws.
            If Not (_fileWriter Is Nothing) Then
                Try
                    _fileWriter.Flush()
                    _fileWriter.Close()
                Finally
                    _outFile.Close()
                End Try
            End If
        Finally
            ' This runs even when no writer was made, so the handle from StartWrite is released
            ' whether or not the stream setup succeeded.
            _SafeFileHandle.Close()
            _SafeFileHandle.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' For example, PrintBarcode("A1", path, 40, 50, 2, 5, 80) writes B40,50,0,1,2,5,80,B,"A1".
    ''' Position, bar widths and height fill the numbered slots, the 0, 1 and B stay fixed, and
    ''' BarcodeNo is placed between quotes without escaping.
    ''' </summary>
    Public Shared Sub PrintBarcode(ByVal BarcodeNo As String, ByVal PrinterSharePath As String, ByVal HorizontalStartPosition As Integer, ByVal VerticalStartPosition As Integer, ByVal NarrowBarWidth As Integer, ByVal WideBarWidth As Integer, ByVal BarcodeHeight As Integer)
        ' Exceptions from any step appear in a message box instead of being thrown. A missing
        ' printer is reported by StartWrite itself, after which the remaining writes do nothing.
        Try
            Dim printer As New ZebraPrint()
            printer.StartWrite(PrinterSharePath)
            ' The N, D15, S1 prelude and the closing P1 are repeated word for word in every
            ' builder in this file, so changing the job header means changing each copy.
            printer.Write("N")
            printer.Write("D15")
            printer.Write("S1")
            printer.Write( _
                String.Format("B{0},{1},0,1,{2},{3},{4},B,""{5}""", HorizontalStartPosition, VerticalStartPosition, NarrowBarWidth, WideBarWidth, BarcodeHeight, BarcodeNo))
            printer.Write( _
               String.Format("P1"))
            printer.EndWrite()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The barcode slots are fixed at 2, 5 and 80, the same as the small size in RawPrinter2. One A
    ''' line follows per list entry, in list order, and an empty list yields a barcode-only label.
    ''' </summary>
    Public Shared Sub PrintLabel(ByVal BarcodeNo As String, ByVal BarcodeHorizontalPos As Integer, ByVal BarcodeVerticalPos As Integer, ByVal PrinterSharePath As String, ByVal listOfLabelPrintOption As List(Of RawPrinter.LabelPrintOption))
        Try
            Dim printer As New ZebraPrint()
            printer.StartWrite(PrinterSharePath)
            printer.Write("N")
            printer.Write("D15")
            printer.Write("S1")
            printer.Write(String.Format("B{0},{1},0,1,2,5,80,B,""{2}""", BarcodeHorizontalPos, BarcodeVerticalPos, BarcodeNo))
            For Each labelPrintOption In listOfLabelPrintOption
                With labelPrintOption
                    ' For x=10, y=150, multipliers 1 and 2 and the text Lot 7, this writes
                    ' A10,150,0,4,1,2,N,"Lot 7".
                    printer.Write(String.Format("A{0},{1},0,4,{2},{3},N,""{4}""", .HorizontalStartPosition, .VerticalStartPosition, .HorizontalMultiplier, .VerticalMultiplier, .LabelText))
                End With

            Next
            printer.Write("P1")
            printer.EndWrite()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' This is a one-line text job with a caller-chosen position and multipliers and no barcode
    ''' line.
    ''' </summary>
    Public Shared Sub PrintText(ByVal Text As String, ByVal PrinterSharePath As String, ByVal HorizontalStartPosition As Integer, ByVal VerticalStartPosition As Integer, ByVal HorizontalMultiplier As Integer, ByVal VerticalMultiplier As Integer)
        Try
            Dim printer As New ZebraPrint()
            printer.StartWrite(PrinterSharePath)
            printer.Write("N")
            printer.Write("D15")
            printer.Write("S1")
            printer.Write(String.Format("A{0},{1},0,4,{2},{3},N,""{4}""", HorizontalStartPosition, VerticalStartPosition, HorizontalMultiplier, VerticalMultiplier, Text))
            printer.Write( _
               String.Format("P1"))
            printer.EndWrite()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
#End Region


#Region "RawPrinter"

''' <summary>
''' Printing using raw printed text
''' </summary>
''' <remarks>
''' Changes barcode to Code 128 B character encoding
''' Using printing with DLL in winspool.drv
''' This version does not add additional crtl for start and stop
''' </remarks>
Public Class RawPrinter


    ''' <summary>
    ''' Each instance describes one text line for the PrintLabel methods of both ZebraPrint and
    ''' RawPrinter: its position, its multipliers and the text quoted into an A command.
    ''' </summary>
    Public Class LabelPrintOption
        ''' <summary>
        ''' Include in the Printing list
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Include As Boolean
        Public Property LabelText As String
        Public Property HorizontalStartPosition As Integer
        Public Property VerticalStartPosition As Integer
        Public Property HorizontalMultiplier As Integer
        Public Property VerticalMultiplier As Integer

    End Class

    ''' <summary>
    ''' Open Printer
    ''' </summary>
    ''' <param name="pPrinterName"></param>
    ''' <param name="phPrinter"></param>
    ''' <param name="pDefault"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Declare Unicode Function OpenPrinter Lib "winspool.drv" Alias "OpenPrinterW" _
      (ByVal pPrinterName As String, _
       ByRef phPrinter As IntPtr, _
       ByVal pDefault As Int32) As Int64
    ''' <summary>
    ''' Start Document Printer 
    ''' </summary>
    ''' <param name="hPrinter"></param>
    ''' <param name="Level"></param>
    ''' <param name="pDocInfo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Declare Unicode Function StartDocPrinter Lib "winspool.drv" _
         Alias "StartDocPrinterW" (ByVal hPrinter As IntPtr, _
         ByVal Level As Int32, _
         ByRef pDocInfo As DOCINFO) As Int64
    ''' <summary>
    ''' Start Page Printer
    ''' </summary>
    ''' <param name="hPrinter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Declare Unicode Function StartPagePrinter Lib "winspool.drv" _
      (ByVal hPrinter As IntPtr) As Int64
    ''' <summary>
    ''' Write to Printer
    ''' </summary>
    ''' <param name="hPrinter"></param>
    ''' <param name="data"></param>
    ''' <param name="buf"></param>
    ''' <param name="pcWritten"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Declare Ansi Function WritePrinter Lib "winspool.drv" _
        (ByVal hPrinter As IntPtr, _
         ByVal data As String, _
         ByVal buf As Int32, _
         ByRef pcWritten As Int32) As Int64
    ''' <summary>
    ''' End Page Printing
    ''' </summary>
    ''' <param name="hPrinter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Declare Unicode Function EndPagePrinter Lib "winspool.drv" _
      (ByVal hPrinter As IntPtr) As Int64
    ''' <summary>
    ''' End Document Printing
    ''' </summary>
    ''' <param name="hPrinter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Declare Unicode Function EndDocPrinter Lib "winspool.drv" _
      (ByVal hPrinter As IntPtr) As Int64
    ''' <summary>
    ''' Close Printing
    ''' </summary>
    ''' <param name="hPrinter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Declare Unicode Function ClosePrinter Lib "winspool.drv" _
        (ByVal hPrinter As IntPtr) As Int64

    ''' <summary>
    ''' The sequential layout with LPWStr fields matches DOC_INFO_1, the level-1 structure
    ''' StartDocPrinterW reads. The field order must stay DocumentName, OutputFile, DataType.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure DOCINFO
        <MarshalAs(UnmanagedType.LPWStr)> Public DocumentName As String
        <MarshalAs(UnmanagedType.LPWStr)> Public OutputFile As String
        <MarshalAs(UnmanagedType.LPWStr)> Public DataType As String
    End Structure

    ''' <summary>
    ''' The whole string goes out as one spooler job named printerJobName. Open, StartDoc,
    ''' StartPage, Write, EndPage, EndDoc and Close must run in that order on one handle.
    ''' </summary>
    Public Shared Sub SendToPrinter(ByVal printerJobName As String, ByVal rawStringToSendToThePrinter As String, ByVal printerNameAsDescribedByPrintManager As String)
        Dim hPrinter As New IntPtr
        Dim DocInfo As New DOCINFO
        Dim bytesWritten As Int32 = 0
        Dim x As Int64
        DocInfo.DocumentName = printerJobName
        ' With both left Nothing, the spooler uses the queue's default data type and sends output
        ' to the printer rather than to a file.
        DocInfo.DataType = Nothing
        DocInfo.OutputFile = Nothing

        ' Return values go into x. A failed open is reported to the caller as an exception; the
        ' later steps are not inspected.
        x = OpenPrinter(printerNameAsDescribedByPrintManager, hPrinter, 0)
        ' OpenPrinter returns a 32-bit BOOL while the declaration reads an Int64, so only the low
        ' 32 bits are tested. Declare statements record the Win32 last error, so GetLastWin32Error
        ' returns OpenPrinter's code here.
        If (x And &HFFFFFFFFL) = 0 Then Throw New System.ComponentModel.Win32Exception(Marshal.GetLastWin32Error())
        x = StartDocPrinter(hPrinter, 1, DocInfo)
        x = StartPagePrinter(hPrinter)
        ' Because WritePrinter is declared Ansi, the string is marshaled at one byte per character
        ' in the system code page, so Length equals the byte count for such text.
        x = WritePrinter(hPrinter, rawStringToSendToThePrinter, rawStringToSendToThePrinter.Length, bytesWritten)
        x = EndPagePrinter(hPrinter)
        x = EndDocPrinter(hPrinter)
        x = ClosePrinter(hPrinter)
    End Sub
    ''' <summary>
    ''' The command lines match ZebraPrint.PrintBarcode, and AppendLine ends each with
    ''' Environment.NewLine as WriteLine does. Errors from SendToPrinter reach the caller rather
    ''' than a message box.
    ''' </summary>
    Public Shared Sub PrintBarcode(ByVal BarcodeNo As String, ByVal PrinterSharePath As String, ByVal HorizontalStartPosition As Integer, ByVal VerticalStartPosition As Integer, ByVal NarrowBarWidth As Integer, ByVal WideBarWidth As Integer, ByVal BarcodeHeight As Integer)
        Dim strRaw As New System.Text.StringBuilder()
        strRaw.AppendLine("N")
        strRaw.AppendLine("D15")
        strRaw.AppendLine("S1")
        strRaw.AppendLine( _
             String.Format("B{0},{1},0,1,{2},{3},{4},B,""{5}""", HorizontalStartPosition, VerticalStartPosition, NarrowBarWidth, WideBarWidth, BarcodeHeight, BarcodeNo))
        strRaw.AppendLine( _
           String.Format("P1"))

        SendToPrinter("zebra printing", strRaw.ToString, PrinterSharePath)
    End Sub
    ''' <summary>
    ''' The output matches ZebraPrint.PrintLabel. A Nothing list throws in the loop before anything
    ''' reaches the spooler.
    ''' </summary>
    Public Shared Sub PrintLabel(ByVal BarcodeNo As String, ByVal BarcodeHorizontalPos As Integer, ByVal BarcodeVerticalPos As Integer, ByVal PrinterSharePath As String, ByVal listOfLabelPrintOption As List(Of LabelPrintOption))
        Dim strRaw As New System.Text.StringBuilder()
        strRaw.AppendLine("N")
        strRaw.AppendLine("D15")
        strRaw.AppendLine("S1")
        strRaw.AppendLine(String.Format("B{0},{1},0,1,2,5,80,B,""{2}""", BarcodeHorizontalPos, BarcodeVerticalPos, BarcodeNo))
        For Each labelPrintOption In listOfLabelPrintOption
            With labelPrintOption
                strRaw.AppendLine(String.Format("A{0},{1},0,4,{2},{3},N,""{4}""", .HorizontalStartPosition, .VerticalStartPosition, .HorizontalMultiplier, .VerticalMultiplier, .LabelText))
            End With

        Next
        strRaw.AppendLine( _
           String.Format("P1"))

        SendToPrinter("zebra printing", strRaw.ToString, PrinterSharePath)
    End Sub
End Class
#End Region


#Region "RawPrinter2"
''' <summary>
''' This is the spooler route with the document data type set to RAW, an extra check on
''' StartDocPrinter and optional step-by-step message boxes. Its Declare functions are public.
''' </summary>
Public Class RawPrinter2

    ''' <summary>
    ''' Open Printer
    ''' </summary>
    ''' <param name="pPrinterName"></param>
    ''' <param name="phPrinter"></param>
    ''' <param name="pDefault"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Declare Unicode Function OpenPrinter Lib "winspool.drv" Alias "OpenPrinterW" _
      (ByVal pPrinterName As String, _
       ByRef phPrinter As IntPtr, _
       ByVal pDefault As Int32) As Int64
    ''' <summary>
    ''' Start Document Printer 
    ''' </summary>
    ''' <param name="hPrinter"></param>
    ''' <param name="Level"></param>
    ''' <param name="pDocInfo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Declare Unicode Function StartDocPrinter Lib "winspool.drv" _
         Alias "StartDocPrinterW" (ByVal hPrinter As IntPtr, _
         ByVal Level As Int32, _
         ByRef pDocInfo As DOCINFO) As Int64
    ''' <summary>
    ''' Start Page Pprinter
    ''' </summary>
    ''' <param name="hPrinter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Declare Unicode Function StartPagePrinter Lib "winspool.drv" _
      (ByVal hPrinter As IntPtr) As Int64
    ''' <summary>
    ''' Write to Printer
    ''' </summary>
    ''' <param name="hPrinter"></param>
    ''' <param name="data"></param>
    ''' <param name="buf"></param>
    ''' <param name="pcWritten"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Declare Ansi Function WritePrinter Lib "winspool.drv" _
        (ByVal hPrinter As IntPtr, _
         ByVal data As String, _
         ByVal buf As Int32, _
         ByRef pcWritten As Int32) As Int64
    ''' <summary>
    ''' End Page Printing 
    ''' </summary>
    ''' <param name="hPrinter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Declare Unicode Function EndPagePrinter Lib "winspool.drv" _
      (ByVal hPrinter As IntPtr) As Int64
    ''' <summary>
    ''' End Doc Printing
    ''' </summary>
    ''' <param name="hPrinter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Declare Unicode Function EndDocPrinter Lib "winspool.drv" _
      (ByVal hPrinter As IntPtr) As Int64
    ''' <summary>
    ''' Close Printing
    ''' </summary>
    ''' <param name="hPrinter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Declare Unicode Function ClosePrinter Lib "winspool.drv" _
        (ByVal hPrinter As IntPtr) As Int64

    ''' <summary>
    ''' With debugMode on, a message box appears before opening and after each stage. Each box
    ''' blocks this thread until dismissed, so the printer handle and job stay open while it waits.
    ''' </summary>
    Public Shared Sub SendToPrinter(ByVal printerJobName As String, ByVal rawStringToSendToThePrinter As String, ByVal printerNameAsDescribedByPrintManager As String, ByVal debugMode As Boolean)
        Dim hPrinter As New IntPtr
        Dim DocInfo As New DOCINFO
        Dim bytesWritten As Int32 = 0
        Dim x As Int64
        DocInfo.printerDocumentName = printerJobName
        ' RAW makes the spooler pass the command bytes to the printer without converting them.
        DocInfo.printerDocumentDataType = "RAW"
        If debugMode Then MsgBox(String.Format("Opening Printer with Name:{0}", printerNameAsDescribedByPrintManager))
        x = OpenPrinter(printerNameAsDescribedByPrintManager, hPrinter, 0)
        If (x And &HFFFFFFFFL) = 0 Then Throw New System.ComponentModel.Win32Exception(Marshal.GetLastWin32Error())

        If debugMode Then MsgBox("Printer Opened, Starting Doc Printer")
        x = StartDocPrinter(hPrinter, 1, DocInfo)
        If (x And &HFFFFFFFFL) = 0 Then
            ' The error code is read before ClosePrinter because that call can overwrite the
            ' thread's last Win32 error. The handle is closed here because the exception skips the
            ' closing calls below.
            Dim err As Integer = Marshal.GetLastWin32Error()
            ClosePrinter(hPrinter)
            Throw New System.ComponentModel.Win32Exception(err)
        End If
        If debugMode Then MsgBox("Doc Printer Started, Starting Page Printer")
        x = StartPagePrinter(hPrinter)
        If debugMode Then MsgBox("Page Printer Started, Writing to Printer")
        x = WritePrinter(hPrinter, rawStringToSendToThePrinter, rawStringToSendToThePrinter.Length, bytesWritten)
        If debugMode Then MsgBox("Writing Complete,Closing Printer")
        x = EndPagePrinter(hPrinter)
        x = EndDocPrinter(hPrinter)
        x = ClosePrinter(hPrinter)
        If debugMode Then MsgBox("Printer Closed")

    End Sub


    ''' <summary>
    ''' LargeSize picks bar slots 7 and 30 instead of 2 and 5, with position 40,50 and height 80
    ''' fixed in both. For BarcodeNo R100 with LargeSize False, the line is
    ''' B40,50,0,1,2,5,80,B,"R100".
    ''' </summary>
    Public Shared Sub PrintResourceBarcode(ByVal BarcodeNo As String, ByVal PrinterSharePath As String, ByVal LargeSize As Boolean, debugmode As Boolean)
        Dim strRaw As New System.Text.StringBuilder()
        strRaw.AppendLine("N")
        strRaw.AppendLine("D15")
        strRaw.AppendLine("S1")
        If LargeSize Then
            strRaw.AppendLine(String.Format("B40,50,0,1,7,30,80,B,""{0}""", BarcodeNo))
        Else
            strRaw.AppendLine(String.Format("B40,50,0,1,2,5,80,B,""{0}""", BarcodeNo))
        End If
        strRaw.AppendLine( _
           String.Format("P1"))
        SendToPrinter("zebra printing", strRaw.ToString, PrinterSharePath, debugmode)
    End Sub
End Class
#End Region
