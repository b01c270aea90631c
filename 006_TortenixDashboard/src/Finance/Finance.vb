' Imports payment files from a folder into debtor payment interface records, then turns those
' records into receipts with ledger allocations. ImportDebtorPayment picks a line layout by
' customer number and checks headers, trailer counts and check digits. It saves one interface
' record per file, moves the file to an Archive subfolder and appends the record to the caller's
' list. ProcessDebtorPayment walks that list: account-only lines become unallocated receipts, and
' invoice lines go through CreateReceiptFromInvoice, which spreads the amount over the invoice
' lines. Failures for each file or interface are collected and returned as text.
Imports Tortenix.Dashboard.Finance
Imports Tortenix.DataObject
Imports Tortenix.CoreV4.Common

Namespace Finance
    Public Module Finance


        Private tblDebtorPaymentInterface As DataObject.Models.tblDebtorPaymentInterface

        ''' <summary>
        ''' Reads every file in FolderPath and builds one interface record per file. A file that
        ''' fails is reported in the returned text and left where it is, unsaved and not added to
        ''' the list. A file that passes is saved, archived and appended to
        ''' tblDebtorPaymentInterfaceList for ProcessDebtorPayment. The result is an empty string
        ''' when every file succeeds, or a single message when the folder is missing or empty.
        ''' </summary>
        Public Function ImportDebtorPayment(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, CustomerNo As Integer, FolderPath As String, tblDebtorPaymentInterfaceList As List(Of DataObject.Models.tblDebtorPaymentInterface)) As String

            Dim di As New IO.DirectoryInfo(FolderPath)
            ' Holds the line most recently read so the outer catch can quote it in its message. It
            ' is not reset for each file.
            Dim strText As String = ""

            ' Both early returns end the import before any record is built, so the caller's list
            ' is left unchanged.
            If Not di.Exists Then Return String.Format("The directory: ""{0}"" could not be found", FolderPath)
            If di.GetFiles.Length = 0 Then Return String.Format("There are no payment files to import in directory:{0}", FolderPath)

            ' Errors from all files collect here, so one bad file does not stop the rest of the
            ' folder from being imported.
            Dim strErrors As New System.Text.StringBuilder

            For Each file As IO.FileInfo In di.GetFiles()

                ' File loop
                Dim tblDebtorPaymentInterface As New DataObject.Models.tblDebtorPaymentInterface

                ' An exception in any layout except the default one, which has its own handler,
                ' lands in the catch at the end. The file is then neither saved, archived nor
                ' added to the list, and any lines already parsed are dropped with the record.
                Try

                    Dim FilePath As String = ""
                    ' The reader is closed when this Using block ends, which happens before the
                    ' file is moved to the archive folder further down.
                    Using storeStream As IO.StreamReader = file.OpenText

                        ' The customer number selects the file layout. Every branch fills the line
                        ' collection of the same interface record, which is then saved in one
                        ' call.
                        Select Case CustomerNo

                            ' Layout: an HDR header line, then data lines of payment reference,
                            ' reference with check digit, value and narrative, then a TLR trailer
                            ' whose second field is the expected number of data lines.
                            Case 13

                                'Line1: "HDR,00004,98258,0000000000,00000001,00000001,,"
                                strText = storeStream.ReadLine

                                Dim Values() As String = strText.Split(",")

                                ' Only the first field of the header is checked; the other header
                                ' fields are not read.
                                If Values(0) <> "HDR" Then Throw New InvalidOperationException("Invalid Import File - HDR Tag missing")

                                Dim rowCount As Integer = 0

                                ' Lines are read until end of stream. A TLR line only checks the
                                ' count and does not stop the loop, so any later line is parsed as
                                ' data.
                                While storeStream.EndOfStream <> True

                                    strText = storeStream.ReadLine
                                    Values = strText.Split(",")
                                    If Values(0) = "TLR" Then
                                        ' The count text is compared to rowCount through implicit
                                        ' numeric conversion; a non-numeric count throws and the
                                        ' file is reported as invalid.
                                        If rowCount <> Values(1) Then Throw New InvalidOperationException("Invalid Import File - Incorrect number of lines")
                                    Else
                                        rowCount += 1

                                        ' Weighted mod-10 check: the first six characters of the
                                        ' second field are multiplied by 3,7,1,3,7,1 and summed,
                                        ' and the seventh character must equal that sum mod 10.
                                        ' For 1234563: 3+14+3+12+35+6 = 73, and 73 mod 10 = 3, so
                                        ' the line passes. A field with fewer than seven
                                        ' characters or a non-digit throws.
                                        Dim CheckMultipliers() As Byte = {3, 7, 1, 3, 7, 1}
                                        Dim CheckDigits(6) As Byte
                                        Dim Count As Integer
                                        For Count = 0 To 6
                                            CheckDigits(Count) = Integer.Parse(Values(1)(Count))
                                        Next
                                        Dim CheckSum As Integer = 0
                                        For Count = 0 To 5
                                            CheckSum += CheckMultipliers(Count) * CheckDigits(Count)
                                        Next
                                        Dim CheckResult As Integer = CheckSum Mod 10
                                        If CheckResult <> CheckDigits(6) Then
                                            ' rowCount has already been incremented for this line,
                                            ' so adding one for the header gives the line's
                                            ' position in the file.
                                            Throw New InvalidOperationException($"Invalid Check digit on line {rowCount + 1} in File {file.FullName}")
                                        Else
                                            'Add Line
                                            Dim tblDebtorPaymentInterfaceLine As New DataObject.Models.tblDebtorPaymentInterfaceLine
                                            With tblDebtorPaymentInterfaceLine
                                                .TransId = tblDebtorPaymentInterface.TransID
                                                .PaymentRef = Values(0)
                                                ' Drops the trailing check digit, so 1234563 is
                                                ' stored as 123456.
                                                .TransRef = Mid(Values(1), 1, Values(1).Length - 1)
                                                ' The value text is assigned through implicit
                                                ' conversion, so a non-numeric amount throws and
                                                ' fails the file.
                                                .TransValue = Values(2)
                                                .Narrative = Values(3)
                                                ' Line numbers run from 1 in the order lines are
                                                ' added to the record.
                                                .TransLineNo = tblDebtorPaymentInterface.tblDebtorPaymentInterfaceLines.Count + 1
                                            End With
                                            tblDebtorPaymentInterface.tblDebtorPaymentInterfaceLines.Add(tblDebtorPaymentInterfaceLine)
                                        End If
                                    End If

                                End While

                            ' Layout: a Total_Payments header, then comma-separated data lines
                            ' with apostrophes removed. Further Total_Payments or Trailer lines
                            ' are skipped, and no line count is checked.
                            Case 52, 1052

                                strText = storeStream.ReadLine
                                'Replace unwanted characters
                                strText = Replace(strText, "'", "")
                                Dim Values() As String = strText.Split(",")

                                If Values(0) <> "Total_Payments" Then Throw New InvalidOperationException("Invalid Import File - Header Tag missing")

                                ' This is the only branch that sets a status on the record at
                                ' import time.
                                tblDebtorPaymentInterface.TransStatus = "R"

                                Dim rowCount As Integer = 0
                                While storeStream.EndOfStream <> True

                                    strText = Replace(storeStream.ReadLine, "'", "")
                                    Values = strText.Split(",")
                                    ' Any line whose first field is neither marker is treated as a
                                    ' payment line.
                                    If Values(0) <> "Total_Payments" AndAlso Values(0) <> "Trailer" Then
                                        'Check digit
                                        If Not ValidateCheckDigitFennetro(Values(3)) Then
                                            ' rowCount counts only accepted lines, so the number
                                            ' reported is the position of the failing line among
                                            ' the data lines.
                                            Throw New InvalidOperationException($"Invalid Check digit on line {rowCount + 1} in File {file.FullName}")
                                        Else
                                            'Add Line
                                            rowCount += 1
                                            Dim tblDebtorPaymentInterfaceLine As New DataObject.Models.tblDebtorPaymentInterfaceLine
                                            With tblDebtorPaymentInterfaceLine
                                                .TransId = tblDebtorPaymentInterface.TransID
                                                .PaymentRef = Values(1)
                                                ' Drops the last character, the check digit, so
                                                ' 1234562 is stored as 123456.
                                                .TransRef = Mid(Values(3), 1, Values(3).Length - 1)
                                                ' Mid from position 3 drops the first two characters
                                                ' before the decimal conversion, so a ten-character
                                                ' field gives its last eight characters as the
                                                ' amount.
                                                .TransValue = CDec(Mid(Values(2), 3))
                                                ' The narrative comes from the ninth field, cut to
                                                ' 50 characters. A line with fewer than nine fields
                                                ' throws when this field is read.
                                                .Narrative = Mid(Values(8), 1, 50)
                                                .TransLineNo = tblDebtorPaymentInterface.tblDebtorPaymentInterfaceLines.Count + 1
                                            End With
                                            tblDebtorPaymentInterface.tblDebtorPaymentInterfaceLines.Add(tblDebtorPaymentInterfaceLine)

                                        End If
                                    End If

                                End While

                            ' Same HDR/TLR layout and mod-10 check as customer 13. Here the
                            ' reference is the third field, and the first field feeds the default
                            ' narrative.
                            Case 1404

                                ' IndexCount numbers the lines added from 1. It is kept separately
                                ' rather than taken from the collection count as in the other
                                ' branches.
                                Dim IndexCount As Integer = 1
                                strText = storeStream.ReadLine
                                Dim Values() As String = strText.Split(",")

                                If Values(0) <> "HDR" Then Throw New InvalidOperationException("Invalid Import File - HDR Tag missing")

                                Dim rowCount As Integer = 0
                                While storeStream.EndOfStream <> True

                                    strText = storeStream.ReadLine
                                    Values = strText.Split(",")
                                    If Values(0) = "TLR" Then
                                        If rowCount <> Values(1) Then Throw New InvalidOperationException("Invalid Import File - Incorrect number of lines")
                                    Else
                                        rowCount += 1

                                        'Valdiate Check Digit
                                        Dim CheckMultipliers() As Byte = {3, 7, 1, 3, 7, 1}
                                        Dim CheckDigits(6) As Byte
                                        Dim Count As Integer
                                        For Count = 0 To 6
                                            ' The check digit is read from the third field here,
                                            ' not the second.
                                            CheckDigits(Count) = Integer.Parse(Values(2)(Count))
                                        Next
                                        Dim CheckSum As Integer = 0
                                        For Count = 0 To 5
                                            CheckSum += CheckMultipliers(Count) * CheckDigits(Count)
                                        Next
                                        Dim CheckResult As Integer = CheckSum Mod 10
                                        If CheckResult <> CheckDigits(6) Then
                                            Throw New InvalidOperationException($"Invalid Check digit on line {rowCount + 1} in File {file.FullName}")
                                        Else
                                            'Add Line
                                            Dim tblDebtorPaymentInterfaceLine As New DataObject.Models.tblDebtorPaymentInterfaceLine
                                            With tblDebtorPaymentInterfaceLine
                                                .PaymentRef = Values(1)
                                                ' Drops the trailing check digit from the third
                                                ' field before storing it.
                                                .TransRef = Mid(Values(2), 1, Values(2).Length - 1)
                                                .TransValue = CDec(Values(3))
                                                .TransLineNo = IndexCount
                                                ' An empty fifth field gives a narrative of Online
                                                ' Payment - followed by the first field.
                                                If Values(4) = "" Then
                                                    .Narrative = $"Online Payment - {Values(0)}"
                                                Else
                                                    .Narrative = Values(4)
                                                End If

                                            End With
                                            tblDebtorPaymentInterface.tblDebtorPaymentInterfaceLines.Add(tblDebtorPaymentInterfaceLine)
                                            IndexCount += 1
                                        End If
                                    End If

                                End While

                            ' The HDR/TLR layout with an eight-character reference: the first
                            ' seven digits are weighted 1,3,7,1,3,7,1 and the eighth is the check
                            ' digit.
                            Case 8

                                'Skip header
                                strText = storeStream.ReadLine
                                Dim Values() As String = strText.Split(",")

                                If Values(0) <> "HDR" Then Throw New InvalidOperationException("Invalid Import File - HDR Tag missing")

                                Dim rowCount As Integer = 0

                                While storeStream.EndOfStream <> True

                                    strText = storeStream.ReadLine
                                    Values = strText.Split(",")
                                    If Values(0) = "TLR" Then
                                        If rowCount <> Values(1) Then Throw New InvalidOperationException("Invalid Import File - Incorrect number of lines")
                                    Else
                                        rowCount += 1

                                        'Valdiate Check Digit
                                        Dim CheckMultipliers() As Byte = {1, 3, 7, 1, 3, 7, 1}
                                        Dim CheckDigits(7) As Byte
                                        Dim Count As Integer
                                        For Count = 0 To 7
                                            CheckDigits(Count) = Integer.Parse(Values(1)(Count))
                                        Next
                                        Dim CheckSum As Integer = 0
                                        For Count = 0 To 6
                                            CheckSum += CheckMultipliers(Count) * CheckDigits(Count)
                                        Next
                                        Dim CheckResult As Integer = CheckSum Mod 10
                                        If CheckResult <> CheckDigits(7) Then
                                            Throw New InvalidOperationException($"Invalid Check digit on line {rowCount + 1} in File {file.FullName}")
                                        Else
                                            'Add Line
                                            Dim tblDebtorPaymentInterfaceLine As New DataObject.Models.tblDebtorPaymentInterfaceLine
                                            With tblDebtorPaymentInterfaceLine
                                                .TransId = tblDebtorPaymentInterface.TransID
                                                .PaymentRef = Values(0)
                                                ' Drops both the leading character and the trailing
                                                ' check digit, so 01234563 becomes 123456.
                                                .TransRef = Mid(Values(1), 2, Values(1).Length - 2)
                                                .TransValue = CDec(Values(2))
                                                .Narrative = Values(3)
                                                .TransLineNo = tblDebtorPaymentInterface.tblDebtorPaymentInterfaceLines.Count + 1
                                            End With
                                            tblDebtorPaymentInterface.tblDebtorPaymentInterfaceLines.Add(tblDebtorPaymentInterfaceLine)

                                        End If
                                    End If

                                End While

                            ' The HDR/TLR layout with quoted fields. Quotes are removed from each
                            ' field as it is used, and the trailer count is checked as for
                            ' customer 13.
                            Case 1827, 1863

                                'Line1: "HDR,00004,98258,0000000000,00000001,00000001,,"
                                strText = storeStream.ReadLine

                                Dim Values() As String = strText.Split(",")

                                If Values(0) <> "HDR" Then Throw New InvalidOperationException("Invalid Import File - HDR Tag missing")

                                Dim rowCount As Integer = 0

                                While storeStream.EndOfStream <> True

                                    strText = storeStream.ReadLine
                                    Values = strText.Split(",")
                                    If Values(0) = "TLR" Then
                                        If rowCount <> Values(1) Then Throw New InvalidOperationException("Invalid Import File - Incorrect number of lines")
                                    Else
                                        rowCount += 1

                                        'Trim check digit
                                        Dim TransRef As String = Values(2).Replace("""", "")
                                        ' Only eight-character references are validated and
                                        ' trimmed; a reference of any other length is stored as
                                        ' read, with no check digit test. For 01234563 the middle
                                        ' six digits give a sum of 73 and check digit 3, and
                                        ' Substring(1, 6) keeps 123456.
                                        If TransRef.Length = 8 Then
                                            If ValidateDefaultChecktDigit(TransRef) Then
                                                TransRef = TransRef.Substring(1, 6)
                                            Else
                                                Throw New InvalidOperationException($"Invalid Check digit on line {rowCount + 1} in File {file.FullName}")
                                            End If
                                        End If
                                        'Add Line
                                        Dim tblDebtorPaymentInterfaceLine As New DataObject.Models.tblDebtorPaymentInterfaceLine
                                        With tblDebtorPaymentInterfaceLine
                                            .TransId = tblDebtorPaymentInterface.TransID
                                            ' The payment reference comes from the file name,
                                            ' without its extension and spaces and cut to 20
                                            ' characters, so every line of the file gets the same
                                            ' reference.
                                            Dim PaymentRef As String = System.IO.Path.GetFileNameWithoutExtension(file.Name)
                                            PaymentRef = PaymentRef.Replace(" ", "")
                                            .PaymentRef = Mid(PaymentRef, 1, 20)
                                            .TransRef = TransRef
                                            ' Quotes are removed before the decimal conversion; a
                                            ' value that is still not numeric throws.
                                            .TransValue = CDec(Values(3).Replace("""", ""))
                                            ' The narrative joins the first, second and fifth
                                            ' fields after the Online Payment prefix and is cut to
                                            ' 256 characters.
                                            .Narrative = Mid($"Online Payment - {Values(0).Replace("""", "")} {Values(1).Replace("""", "")} {Values(4).Replace("""", "")}", 1, 256)
                                            .TransLineNo = tblDebtorPaymentInterface.tblDebtorPaymentInterfaceLines.Count + 1
                                        End With
                                        tblDebtorPaymentInterface.tblDebtorPaymentInterfaceLines.Add(tblDebtorPaymentInterfaceLine)

                                    End If

                                End While


                            ' Parsing is handed to PaymentLineSolvifen with a pipe delimiter and
                            ' ddMMyyyy dates. A new parser is made for each line, so no state
                            ' carries over between lines.
                            Case 2014, 2307

                                Dim lineCount As Integer = 1
                                While storeStream.EndOfStream <> True

                                    Dim paymentLine = New PaymentLineSolvifen("|", "ddMMyyyy", 256)

                                    ' Lines for which ProcessLine returns False are skipped
                                    ' without an error. lineCount still advances, so TransLineNo
                                    ' follows the line's position in the file and can have gaps.
                                    If paymentLine.ProcessLine(storeStream.ReadLine()) Then
                                        Dim tblDebtorPaymentInterfaceLine As New DataObject.Models.tblDebtorPaymentInterfaceLine With {
                                           .TransLineNo = lineCount,
                                           .PaymentRef = paymentLine.PaymentRef,
                                           .TransRef = paymentLine.OrigTransNo,
                                           .TransValue = CDec(paymentLine.PaymentValue),
                                           .PaymentDate = paymentLine.TransDate,
                                           .Narrative = paymentLine.PaymentNarrative
                                       }
                                        tblDebtorPaymentInterface.tblDebtorPaymentInterfaceLines.Add(tblDebtorPaymentInterfaceLine)
                                    End If
                                    lineCount += 1
                                End While

                            ' Tilde-delimited lines with dd/MM/yyyy dates, parsed by
                            ' PaymentLineDratevo. No narrative is set on these lines.
                            Case 2304, 2310

                                Dim lineCount As Integer = 1
                                While storeStream.EndOfStream <> True


                                    Dim paymentLine = New PaymentLineDratevo("~", "dd/MM/yyyy")


                                    ' As in the pipe layout, rejected lines are skipped silently
                                    ' and lineCount follows the line's position in the file.
                                    If paymentLine.ProcessLine(storeStream.ReadLine()) Then

                                        Dim tblDebtorPaymentInterfaceLine As New DataObject.Models.tblDebtorPaymentInterfaceLine With {
                                           .TransLineNo = lineCount,
                                           .PaymentRef = paymentLine.ReceiptReference,
                                           .TransRef = paymentLine.InvoiceNumber,
                                           .TransValue = CDec(paymentLine.PaymentValue),
                                           .PaymentDate = paymentLine.ReceiptDate
                                       }


                                        tblDebtorPaymentInterface.tblDebtorPaymentInterfaceLines.Add(tblDebtorPaymentInterfaceLine)


                                    End If
                                    lineCount += 1
                                End While

                            ' Generic layout: date, reference, account number, optional invoice
                            ' number, amount and narrative, with an optional TLR trailer. No
                            ' header is expected. Each line is checked against the database before
                            ' it is accepted.
                            Case Else ' Default Implimentation

                                ' This branch catches its own errors so it can name the file, then
                                ' skip the save and archive steps with Continue For; the enclosing
                                ' Using still closes the reader.
                                Dim IsInvalidFile As Boolean = False

                                Try
                                    Dim rowCount As Integer = 0
                                    While storeStream.EndOfStream <> True

                                        strText = storeStream.ReadLine
                                        Dim Values As String() = strText.Split(",")

                                        For i = 0 To Values.Length - 1
                                            ' A field that starts and ends with a double quote
                                            ' loses one pair, so "ABC" becomes ABC. A field that
                                            ' is a single quote character has length 1 and is left
                                            ' alone.
                                            If Mid(Values(i), 1, 1) = """" AndAlso Mid(Values(i), Values(i).Length, 1) = """" Then
                                                Values(i) = Mid(Values(i), 2, Values(i).Length - 2)
                                            End If
                                        Next

                                        If Values(0) = "TLR" Then


                                            If rowCount <> Values(1) Then Throw New InvalidOperationException("Invalid Import File - Incorrect number of lines")
                                            ' Here the trailer ends reading, unlike the other
                                            ' HDR/TLR layouts, so anything after it is ignored.
                                            Exit While
                                        Else
                                            rowCount += 1
                                            'Create Debtor Interface Line
                                            Dim tblDebtorPaymentInterfaceLine As New DataObject.Models.tblDebtorPaymentInterfaceLine
                                            With tblDebtorPaymentInterfaceLine
                                                .TransId = tblDebtorPaymentInterface.TransID
                                                ' DateTime.TryParse reads the date in the current
                                                ' culture's format; a date it cannot read fails the
                                                ' file.
                                                If Not DateTime.TryParse(Values(0), .PaymentDate) Then Throw New InvalidOperationException($"Invalid payment date on line {rowCount}.")
                                                ' Length limits are checked before assignment, so a
                                                ' reference of 21 or more characters rejects the
                                                ' whole file rather than being cut.
                                                If Values(1).Length > 20 Then Throw New InvalidOperationException($"Invalid reference on line {rowCount}. Reference length is greater than the 20 character limit")
                                                .PaymentRef = Values(1)
                                                If Values(2).Length > 30 Then Throw New InvalidOperationException($"Invalid account number on line {rowCount}. Account number length is greater than the 30 character limit")
                                                ' Customer 1802 keeps the account number as given.
                                                ' All other customers have every occurrence of MP
                                                ' removed, so MP1234 becomes 1234.
                                                If CustomerNo = 1802 Then .AccountNo = Values(2) Else .AccountNo = Values(2).Replace("MP", "")
                                                ' A blank or zero invoice number leaves TransRef
                                                ' unset. In Visual Basic an unset string compares
                                                ' equal to an empty one, so the blank-field test
                                                ' below still works.
                                                Dim invNo As Integer = 0
                                                If Values(3) <> "" Then
                                                    If Not Integer.TryParse(Values(3), invNo) Then Throw New InvalidOperationException($"Invalid invoice number on line {rowCount}.")
                                                End If
                                                ' TransRef holds the invoice number as text, so an
                                                ' invoice number of 0042 is stored as 42.
                                                If invNo <> 0 Then .TransRef = invNo
                                                ' The amount is parsed into the line's value with
                                                ' Decimal.TryParse, in the current culture.
                                                If Not Decimal.TryParse(Values(4), .TransValue) Then Throw New InvalidOperationException($"Invalid payment amount on line {rowCount}.")
                                                If Values(5).Length > 256 Then Throw New InvalidOperationException($"Invalid narrative on line {rowCount}. Narrative length is greater than the 256 character limit")
                                                .Narrative = Values(5)
                                                'Validate Account No and Trans Ref
                                                If .AccountNo = "" AndAlso .TransRef = "" Then Throw New InvalidOperationException($"Both invoice number and account number fields are blank on line {rowCount}. Atleast one of these fields must be populated.")

                                                ' The debtor is looked up only when an account
                                                ' number is given, and it is kept so the invoice's
                                                ' owner can be checked below.
                                                Dim tblDebtor As DataObject.Models.tblDebtor = Nothing
                                                If .AccountNo <> "" Then
                                                    Using cls As New Debtor(ConnectionKey)
                                                        tblDebtor = cls.GetDebtorByAccountNo(.AccountNo)
                                                    End Using
                                                    If tblDebtor Is Nothing Then Throw New InvalidOperationException($"Invalid account number:{.AccountNo} on line {rowCount}. Debtor could not be found.")
                                                End If

                                                ' The invoice must exist whenever an invoice number
                                                ' is given, whether or not an account number is also
                                                ' present.
                                                If .TransRef <> "" Then
                                                    Dim tblDLInvoice As DataObject.Models.tblDLInvoice
                                                    Using cls As New DLInvoice(ConnectionKey)
                                                        tblDLInvoice = cls.GetDLInvoiceByInvoiceNo(.TransRef)
                                                    End Using
                                                    If tblDLInvoice Is Nothing Then Throw New InvalidOperationException($"Invalid invoice number:{.TransRef} on line {rowCount}. Invoice could not be found.")
                                                    'if account number is entered, check that the invoice belongs to the debtor
                                                    If tblDebtor IsNot Nothing Then
                                                        ' When both fields are given, the invoice's debtor
                                                        ' must equal the account's debtor, or the file is
                                                        ' rejected.
                                                        If tblDebtor.Debtor <> tblDLInvoice.Debtor Then Throw New InvalidOperationException($"The invoice {.TransRef} does not belong to the debtor with account number:{.AccountNo} on line {rowCount}. Invoice could not be found.")
                                                    End If
                                                End If

                                                ' Numbering comes from the collection count, so
                                                ' accepted lines are numbered 1, 2, 3 with no gaps.
                                                .TransLineNo = tblDebtorPaymentInterface.tblDebtorPaymentInterfaceLines.Count + 1
                                            End With

                                            tblDebtorPaymentInterface.tblDebtorPaymentInterfaceLines.Add(tblDebtorPaymentInterfaceLine)
                                        End If

                                    End While

                                Catch ex As Exception
                                    ' The message names the file. The rest of the file is not
                                    ' read, and lines already parsed are dropped along with the
                                    ' unsaved record.
                                    strErrors.AppendLine($"The payment file:{file.Name} is invalid: {ex.Message}")
                                    ' Stop Processing this file
                                    IsInvalidFile = True
                                End Try

                                ' Skip to the next file 
                                If IsInvalidFile Then Continue For

                        End Select

                    End Using

                    ' The record is saved with all its lines before the file is moved, so a saved
                    ' record exists even if the move fails.
                    Using cls As New Debtor(ConnectionKey)
                        cls.UpdateDebtorPaymentInterface(UpdateContext, tblDebtorPaymentInterface)
                    End Using

                    Try
                        ' Archive is a subfolder of FolderPath, created on first use.
                        ' DirectoryInfo.GetFiles lists only the top folder, so archived files are
                        ' not picked up by a later import.
                        Dim di2 As New IO.DirectoryInfo(IO.Path.Combine(FolderPath, "Archive"))
                        If Not di2.Exists Then di2.Create()
                        ' FileInfo.MoveTo throws when a file of the same name already exists at
                        ' the destination, which sends control to the catch below.
                        file.MoveTo(IO.Path.Combine(di2.FullName, file.Name))
                    Catch ex As Exception
                        'it was not possible to archive the file, because it already exist in the archive folder
                        'delete the debtor interface record for this file
                        tblDebtorPaymentInterface.MarkAllAsDeleted
                        ' The record is marked deleted and saved again, undoing the save above, so
                        ' the file left in the folder can be imported later without a duplicate
                        ' record.
                        Using cls As New Debtor(ConnectionKey)
                            cls.UpdateDebtorPaymentInterface(UpdateContext, tblDebtorPaymentInterface)
                        End Using
                        strErrors.AppendLine($"File can not be moved to the Archive folder. This is often because there is already a file in the Archive folder called {file.Name}. Please rename the import file and try again.")
                    End Try

                    ' The record is added even after a failed archive. Its Deleted state makes
                    ' ProcessDebtorPayment skip it.
                    tblDebtorPaymentInterfaceList.Add(tblDebtorPaymentInterface)

                Catch ex As Exception
                    ' Quotes the last line read, which for a parsing failure is the offending
                    ' line.
                    strErrors.AppendLine($"The import file contains invalid content on line: {vbCrLf}{strText}.{vbCrLf}The error message returned is: {ex.Message}")

                End Try

            Next

            Return strErrors.ToString

        End Function

        ''' <summary>
        ''' Turns imported interface records into receipts and ledger allocations. Progress goes
        ''' through the three delegates, called with DynamicInvoke, so they must take an Integer, an
        ''' Integer and a String. Each interface is saved on its own; a failure on any of its lines
        ''' abandons that interface, and its message is added to the returned text.
        ''' </summary>
        Public Function ProcessDebtorPayment(ByVal ConnectionKey As ConnectionContext,
                                             ByVal UpdateContext As UpdateContext,
                                             ByVal tblDebtorPaymentInterfaceList As List(Of DataObject.Models.tblDebtorPaymentInterface),
                                             ByVal SetProgressMaximum As [Delegate],
                                             ByVal SetProgressValue As [Delegate],
                                             ByVal setStatusText As [Delegate]) As String


            ' The progress maximum counts every line of every interface, including lines that will
            ' be skipped.
            Dim intItemCount As Integer = 0
            For Each item As DataObject.Models.tblDebtorPaymentInterface In tblDebtorPaymentInterfaceList
                intItemCount += item.tblDebtorPaymentInterfaceLines.Count
            Next

            Dim intCurrentItem As Integer = 0
            ' DynamicInvoke passes the argument as given, so a delegate with a different signature
            ' throws here, before any interface is processed.
            SetProgressMaximum.DynamicInvoke(intItemCount)
            SetProgressValue.DynamicInvoke(0)
            setStatusText.DynamicInvoke(String.Format("Validating Items (0/{0})", intItemCount))
            Dim strErrors As New System.Text.StringBuilder
            For Each item As DataObject.Models.tblDebtorPaymentInterface In tblDebtorPaymentInterfaceList

                ' Interfaces that are deleted, or have status P or D, are skipped. P is set once
                ' an interface is processed, so running again over the same list does not process
                ' it twice.
                If item.ChangeTracker.State <> DataObject.Models.ObjectState.Deleted AndAlso item.TransStatus <> "P" AndAlso item.TransStatus <> "D" Then
                    Try
                        ' List of Updated Ledger Allocations pending Creation 
                        Dim ledgerAllocations As New List(Of DataObject.Models.tblLedgerAllocation)
                        ' List of New Payment pending Creation 
                        Dim Payments As New List(Of DataObject.Models.tblPayslip)
                        ' ledgerAllocations and Payments collect across all lines of this
                        ' interface. A later payment against the same invoice therefore sees the
                        ' allocations created for earlier ones.
                        For Each payment As DataObject.Models.tblDebtorPaymentInterfaceLine In item.tblDebtorPaymentInterfaceLines
                            ' The counter moves only for interfaces that pass the filter above, so
                            ' it may stop short of the maximum.
                            intCurrentItem += 1
                            SetProgressValue.DynamicInvoke(intCurrentItem)
                            setStatusText.DynamicInvoke(String.Format("Processing Items  ({0}/{1})", intCurrentItem, intItemCount))
                            ' The same deleted and status filter is applied to each line, so lines
                            ' marked P or D inside an unprocessed interface are left as they are.
                            If payment.ChangeTracker.State <> DataObject.Models.ObjectState.Deleted AndAlso payment.TransStatus <> "P" AndAlso payment.TransStatus <> "D" Then
                                If String.IsNullOrEmpty(payment.TransRef) Then
                                    'No Trans Ref - Create an Unallocated Payment record for the Account No
                                    If String.IsNullOrEmpty(payment.AccountNo) Then
                                        Throw New InvalidOperationException("Process Failed - Invoice number or Account number is required and cound not be found")
                                    End If
                                    'Get Debtor
                                    Dim tblDebtor As DataObject.Models.tblDebtor
                                    Using cls As New Debtor(ConnectionKey)
                                        tblDebtor = cls.GetDebtorByAccountNo(payment.AccountNo)
                                    End Using
                                    If tblDebtor Is Nothing Then Throw New InvalidOperationException($"Process Failed - Debtor with Account No: {payment.AccountNo} cound not be found")
                                    ' Create the RCPT record to balance the LPY record                             
                                    Dim tblPayslip = New DataObject.Models.tblPayslip()
                                    tblPayslip.StartTrackingAll


                                    Dim tblPayslipLine As New DataObject.Models.tblPayslipLine
                                    Dim IsAllocated As Boolean = False

                                    ' The receipt carries the full payment value, reference and
                                    ' payment date from the interface line.
                                    tblPayslip.TransValue = payment.TransValue
                                    tblPayslip.Ref = payment.PaymentRef
                                    tblPayslip.TransDate = payment.PaymentDate


                                    With tblPayslipLine
                                        .TransID = tblPayslip.TransID
                                        .AccountType = 127
                                        ' The line stores the Debtor field of the looked-up
                                        ' record, not the account number text from the file.
                                        .AccountNo = tblDebtor.Debtor
                                        .TransValue = payment.TransValue

                                        ' The receipt type is set as a raw byte here: 2 when the
                                        ' current customer is 1479, and 4 for every other
                                        ' customer.
                                        If CurrentCustomer.CustomerNo = 1479 Then
                                            .ReceiptType = 2
                                        Else
                                            .ReceiptType = 4

                                        End If

                                        .Narrative = payment.Narrative
                                        .ChequeNo = ""
                                        Using cls As New BillingType(ConnectionKey)
                                            ' Takes the first row of the lookup result; an empty
                                            ' result throws and abandons the interface.
                                            .BillingType = cls.BillingTypeLookup(False, "T", False)(0).ID.Value
                                        End Using

                                        Using cls As New InvoiceSet(ConnectionKey)
                                            ' Also uses the first row of the lookup, with the same
                                            ' failure if the list is empty.
                                            .InvoiceSetID = cls.InvoiceSetLookup(False)(0).ID.Value
                                        End Using
                                        .TransLineNo = 1
                                    End With
                                    tblPayslip.tblPayslipLines.Add(tblPayslipLine)
                                    Payments.Add(tblPayslip)
                                    'The "net off" process will now run automatically on create
                                Else
                                    'Trans Ref Has been input - Create the Receipt
                                    Dim tblDLInvoice As DataObject.Models.tblDLInvoice
                                    Using cls As New DLInvoice(ConnectionKey)
                                        ' CInt needs TransRef to be numeric text. A non-numeric
                                        ' reference throws here and abandons the interface.
                                        tblDLInvoice = cls.GetDLInvoiceByInvoiceNo(CInt(payment.TransRef))
                                    End Using
                                    If tblDLInvoice Is Nothing Then Throw New InvalidOperationException($"Process Failed - Invoice: {payment.TransRef} cound not be found")


                                    'Get Current Allocations for the Invoice
                                    Dim tblLedgerAllocations As List(Of DataObject.Models.tblLedgerAllocation)
                                    Using cls As New LedgerAllocation(ConnectionKey)
                                        tblLedgerAllocations = cls.GetLedgerAllocationListByInvoice(tblDLInvoice.TransID)
                                    End Using

                                    'Add any ledger allocations for the invoice that have any an amout allocated
                                    ' Using 'Any' instead of 'Contains' to prevent duplicate LedgerAllocationID's 
                                    For Each tblLedgerAllocation As DataObject.Models.tblLedgerAllocation In tblLedgerAllocations
                                        ' An allocation counted twice would raise the paid total
                                        ' that CreateReceiptFromInvoice works out, shrinking what
                                        ' it allocates to that invoice.
                                        If Not ledgerAllocations.Any(Function(O) O.LedgerAllocationID = tblLedgerAllocation.LedgerAllocationID) Then
                                            ledgerAllocations.Add(tblLedgerAllocation)
                                        End If
                                    Next

                                    ' Online is the default, and customers 1479, 1480, 2304 and
                                    ' 2310 get Other. The choice follows CurrentCustomer, not a
                                    ' value stored on the interface.
                                    Dim rt As Payslip.ReceiptType = Payslip.ReceiptType.Online
                                    Select Case CurrentCustomer.CustomerNo
                                        Case 1479, 1480
                                            rt = Payslip.ReceiptType.Other
                                        Case 2304, 2310
                                            rt = Payslip.ReceiptType.Other
                                    End Select

                                    ' The narrative is passed both as the line narrative and as
                                    ' the cheque number. The cheque number is kept only for Cheque
                                    ' receipts, which this code never selects, so here it is
                                    ' dropped. New allocations are appended to ledgerAllocations
                                    ' through the ByRef argument.
                                    Payments.AddRange(CreateReceiptFromInvoice(ConnectionKey, tblDLInvoice, payment.TransValue, payment.PaymentDate, rt, payment.PaymentRef, payment.Narrative, payment.Narrative, ledgerAllocations))

                                End If
                            End If
                        Next
                        ' Status and processed date are set only after every line has succeeded.
                        item.TransStatus = "P"
                        item.ProcessedDate = Date.Now
                        Using cls As New Debtor(ConnectionKey)
                            ' The interface, its receipts and its allocations are written in one
                            ' call.
                            cls.UpdateDebtorPaymentInterfaceWithReceipts(UpdateContext, item, Payments, ledgerAllocations)
                        End Using
                    Catch ex As Exception
                        ' Only the message is kept, so the error text does not say which interface
                        ' failed.
                        strErrors.AppendLine(ex.Message)
                    End Try

                End If

            Next
            ' The progress bar is reset to zero once all interfaces have been handled.
            SetProgressValue.DynamicInvoke(0)
            setStatusText.DynamicInvoke("Processing complete.")
            Return strErrors.ToString
        End Function

        ''' <summary>
        ''' Builds one unsaved receipt for a payment against an invoice and spreads the amount over
        ''' the invoice lines in their order, filling each line's unpaid balance before moving to
        ''' the next. New allocations are appended to tblLedgerAllocationList, which the caller
        ''' shares across payments. The returned list always holds exactly one payslip.
        ''' </summary>
        Public Function CreateReceiptFromInvoice(ConnectionKey As ConnectionContext, tblDLInvoice As DataObject.Models.tblDLInvoice, AmountPaid As Decimal, PaymentDate As DateTime, PaymentType As Payslip.ReceiptType, ReceipRef As String, LineNarrative As String, ChequeNo As String, ByRef tblLedgerAllocationList As List(Of DataObject.Models.tblLedgerAllocation)) As List(Of DataObject.Models.tblPayslip)

            'Create a Payment Record
            'Does not create a Transaction, I will have to be finalised

            Dim Payments As New List(Of DataObject.Models.tblPayslip)

            Dim tblPayslip = New DataObject.Models.tblPayslip()

            tblPayslip.StartTrackingAll


            Dim tblPayslipLine As New DataObject.Models.tblPayslipLine
            Dim IsAllocated As Boolean = False

            tblPayslip.TransValue = AmountPaid
            tblPayslip.Ref = ReceipRef
            tblPayslip.TransDate = PaymentDate

            With tblPayslipLine
                .TransID = tblPayslip.TransID
                ' The receipt line points at the invoice and at the invoice's debtor, with one
                ' receipt line per payment.
                .InvoiceID = tblDLInvoice.TransID
                .AccountType = 127
                .AccountNo = tblDLInvoice.Debtor
                .TransValue = AmountPaid
                .ReceiptType = CByte(PaymentType)
                .Narrative = LineNarrative
                ' The cheque number is stored only for Cheque receipts; for every other type it is
                ' blank.
                .ChequeNo = If(PaymentType = Payslip.ReceiptType.Cheque, ChequeNo, "")
                .TransValue = AmountPaid
                Using cls As New BillingType(ConnectionKey)
                    ' Single throws unless exactly one billing period matches the invoice's, and
                    ' the billing type is taken from that period.
                    .BillingType = cls.BillingPeriodLookup(Guid.Empty, 0).Single(Function(O) O.ID = tblDLInvoice.BillingPeriod).BillingType
                End Using
                .InvoiceSetID = tblDLInvoice.InvoiceSetId
                .TransLineNo = 1
            End With

            'Add Allocations
            Dim RunningTotal As Decimal = AmountPaid
            ' RunningTotal is the part of the payment not yet allocated. Once it reaches zero, the
            ' remaining invoice lines are passed over.
            For Each tblDLInvoiceLine In tblDLInvoice.tblDLInvoiceLines
                If RunningTotal > 0 Then
                    'get total amount allocaed on the invoice already
                    Dim TotalAllocated = (From a In tblLedgerAllocationList Where a.CreditTransLineID = tblDLInvoiceLine.TransLineID).Sum(Function(O) O.Amount)
                    'get total paid on the invoice already
                    Dim TotalPaid = TotalAllocated - (From a In tblLedgerAllocationList Where a.DebitTransLineID = tblDLInvoiceLine.TransLineID).Sum(Function(O) O.Amount)
                    'amount paid = total amount if the total amount paid is less than the total amount allocated
                    'else Amount paid = the diff b/w total allocated and total paid
                    Dim AmountLeft = tblDLInvoiceLine.LineValue - TotalPaid
                    ' Allocations against an invoice line have the line on the debit side and a
                    ' negative amount, so subtracting their sum raises TotalPaid. For a line of
                    ' 100 with one earlier allocation of -30: TotalPaid = 0 - (-30) = 30, and
                    ' AmountLeft = 70. A fully paid line has AmountLeft 0 and gets nothing.
                    If AmountLeft > 0 Then
                        ' Pays the smaller of the line's balance and what is left of the payment.
                        ' For lines of 100 and 50 with nothing paid and a payment of 120: line one
                        ' gets 100 and RunningTotal falls to 20, then line two gets 20.
                        Dim AmountPaidOnLine = If(AmountLeft > RunningTotal, RunningTotal, AmountLeft)
                        Dim tblLedgerAllocation As New DataObject.Models.tblLedgerAllocation
                        ' Stored negative, matching the sign the paid-total calculation above
                        ' expects.
                        tblLedgerAllocation.Amount = -AmountPaidOnLine
                        ' The debit side points at the invoice and its line, and the credit side
                        ' at the new receipt and its line.
                        tblLedgerAllocation.DebitTransID = tblDLInvoice.TransID
                        tblLedgerAllocation.DebitTransLineID = tblDLInvoiceLine.TransLineID
                        tblLedgerAllocation.DebitTransType = 110
                        tblLedgerAllocation.CreditTransID = tblPayslip.TransID
                        tblLedgerAllocation.CreditTransLineID = tblPayslipLine.TransLineId
                        tblLedgerAllocation.CreditTransType = 520
                        ' The list is shared with the caller, so this allocation counts toward the
                        ' balance for later payments on the same invoice.
                        tblLedgerAllocationList.Add(tblLedgerAllocation)

                        ' One sub-line per invoice line paid, carrying that line's ledger code.
                        ' The sub-lines add up to the amount allocated, which is less than the
                        ' receipt value when the payment is larger than the invoice's unpaid
                        ' balance.
                        Dim tblPayslipSubLine As New DataObject.Models.tblPayslipSubLine
                        tblPayslipSubLine.TransLineID = tblPayslipLine.TransLineId
                        tblPayslipSubLine.AssignedValue = AmountPaidOnLine
                        tblPayslipSubLine.LedgerCodeId = tblDLInvoiceLine.LedgerCodeID
                        tblPayslipLine.tblPayslipSubLines.Add(tblPayslipSubLine)
                        RunningTotal -= AmountPaidOnLine
                    End If
                End If

            Next

            tblPayslip.tblPayslipLines.Add(tblPayslipLine)
            Payments.Add(tblPayslip)
            Return Payments
        End Function

        ''' <summary>
        ''' Ignores the first character, reads the middle characters as the number and takes the
        ''' last character as its check digit. For 01234563 the number is 123456, weighted
        ''' 3,7,1,3,7,1 to give 73, and 73 mod 10 = 3 matches.
        ''' </summary>
        Private Function ValidateDefaultChecktDigit(TransRef As String) As Boolean
            'Format XXXXXY where Y is the Checkdigit
            Dim CheckDigit As Integer = CInt(Mid(TransRef, TransRef.Length, 1))
            ' A non-digit in the middle characters makes Integer.Parse throw, which the import
            ' reports as invalid content.
            Dim CheckInt As Integer = Integer.Parse(Mid(TransRef, 2, TransRef.Length - 2))

            Dim CheckString As String = ""
            ' Left-pads the number to six digits, so 42 becomes 000042. Numbers of seven or more
            ' digits are not padded, and only their first six digits are weighted.
            If CheckInt < 10 Then
                CheckString = "00000" & CheckInt
            ElseIf CheckInt < 100 Then
                CheckString = "0000" & CheckInt
            ElseIf CheckInt < 1000 Then
                CheckString = "000" & CheckInt
            ElseIf CheckInt < 10000 Then
                CheckString = "00" & CheckInt
            ElseIf CheckInt < 100000 Then
                CheckString = "0" & CheckInt
            ElseIf CheckInt < 1000000 Then
                CheckString = CheckInt & ""
            Else
                CheckString = CheckInt
            End If

            'Validate Check Digit from Check String
            Dim CheckMultipliers() As Byte = {3, 7, 1, 3, 7, 1}
            Dim CheckDigits(6) As Byte
            Dim Count As Integer
            ' Only the six weighted digits are filled; the check digit was read separately above.
            For Count = 0 To 5
                CheckDigits(Count) = Integer.Parse(CheckString(Count))
            Next
            Dim CheckSum As Integer = 0
            For Count = 0 To 5
                CheckSum += CheckMultipliers(Count) * CheckDigits(Count)
            Next
            Dim CheckResult As Integer = CheckSum Mod 10
            Return CheckDigit.Equals(CheckResult)
        End Function
        ''' <summary>
        ''' Reads everything except the last character as the number and the last character as its
        ''' check digit. The number is padded to six digits and weighted 9,8,7,6,5,4, the sum is
        ''' taken mod 11 and subtracted from 11, and 10 or 11 become 0. For 1234562:
        ''' 9+16+21+24+25+24 = 119, 119 mod 11 = 9, 11 - 9 = 2, which matches.
        ''' </summary>
        Private Function ValidateCheckDigitFennetro(TransRef As String) As Boolean

            'Format XXXXXY where Y is the Checkdigit
            Dim CheckDigit As Integer = CInt(Mid(TransRef, TransRef.Length, 1))
            Dim CheckInt As Integer = Integer.Parse(Mid(TransRef, 1, TransRef.Length - 1))

            Dim CheckString As String = ""
            ' The same six-digit padding as the mod-10 check, so only the first six digits of a
            ' longer number are weighted.
            If CheckInt < 10 Then
                CheckString = "00000" & CheckInt
            ElseIf CheckInt < 100 Then
                CheckString = "0000" & CheckInt
            ElseIf CheckInt < 1000 Then
                CheckString = "000" & CheckInt
            ElseIf CheckInt < 10000 Then
                CheckString = "00" & CheckInt
            ElseIf CheckInt < 100000 Then
                CheckString = "0" & CheckInt
            ElseIf CheckInt < 1000000 Then
                CheckString = CheckInt & ""
            Else
                CheckString = CheckInt
            End If

            'Validate Check Digit from Check String
            Dim CheckMultipliers() As Byte = {9, 8, 7, 6, 5, 4}
            Dim CheckDigits(6) As Byte
            Dim Count As Integer
            For Count = 0 To 5
                CheckDigits(Count) = Integer.Parse(CheckString(Count))
            Next
            Dim CheckSum As Integer = 0
            For Count = 0 To 5
                CheckSum += CheckMultipliers(Count) * CheckDigits(Count)
            Next
            Dim CheckResult As Integer = CheckSum Mod 11
            ' The remainder is 0 to 10, so Math.Abs of remainder minus 11 equals 11 minus the
            ' remainder, a value from 1 to 11.
            Dim CheckResult2 As Integer = Math.Abs(CheckResult - 11)

            ' A remainder of 0 gives 11 and a remainder of 1 gives 10; both map to a check digit
            ' of 0.
            If CheckResult2 = 10 Or CheckResult2 = 11 Then CheckResult2 = 0

            Return CheckDigit.Equals(CheckResult2)

        End Function
    End Module
End Namespace
