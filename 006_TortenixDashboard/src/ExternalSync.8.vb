' Builds tilde-delimited debtor and invoice records for a flat export file, plus helpers for
' related export and lookup work in a class that talks to an IExternalSync service. Debtor and
' invoice records are written through a caller-supplied StreamWriter and all take their
' seven-digit sequence number from one counter on the instance, so the numbering in a file follows
' the order the writer methods are called. Invoice header and line values are summed into two
' running totals on the instance. Other helpers resolve a pupil GUID through a single-row SQL
' query, break narrative text into 36-character pieces, and turn comma-separated text into an
' Excel workbook.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.IDataAccess
Imports Tortenix.DataObject
Imports Tortenix.DataObject.ExternalSync
Imports System.Text
Imports System.IO
Imports Infragistics.Documents.Excel

Partial Public Class ExternalSync
    Inherits Tortenix.CoreV4.DashboardWCFClientBase(Of Tortenix.IDataAccess.IExternalSync)

#Region " - WirralLocal "

#Region " Member Variables "
    ''' <summary>
    ''' Shared counter for every record written by the debtor and invoice writers: an invoice header
    ''' and each of its non-zero lines each take the next number.
    ''' </summary>
    Private m_SequenceNoWirral As Integer
    ''' <summary>
    ''' Running sum of invoice header TransValue across every WirralWriteInvoice call; the two
    ''' totals are not reset in this file.
    ''' </summary>
    Private m_WirralTotalInvoiceValue As Decimal
    ''' <summary>
    ''' Running sum of LineValue for the lines actually written, so lines with a zero value add
    ''' nothing.
    ''' </summary>
    Private m_WirralTotalInvoiceLineValue As Decimal
#End Region

#Region " File Write Functions "
    ''' <summary>
    ''' Writes one "D" record for a debtor as a single tilde-separated line, taking the next
    ''' sequence number before the line is built.
    ''' </summary>
    Private Sub WirralWriteDebtor(ByVal sw As StreamWriter, ByVal dtoDebtor As dtoDebtor)
        ' Increment the SequenceNo
        m_SequenceNoWirral = m_SequenceNoWirral + 1
        Dim sb As New StringBuilder
        sb.Append("D~")
        ' Seven-digit zero padding, e.g. sequence 42 becomes "0000042".
        sb.Append(String.Format("{0}~", Format(m_SequenceNoWirral, "0000000")))
        ' AccountNo must convert to an integer; 123 gives "IMS00123".
        sb.Append(String.Format("IMS{0}~", Format(CInt(dtoDebtor.AccountNo), "00000")))
        sb.Append(dtoDebtor.FaxNo & "~")
        ' "Mr" becomes "MR." while "Miss" stays "MISS" with no period.
        Dim strTitle = dtoDebtor.Title.ToUpper
        If strTitle <> "MISS" Then
            strTitle += "."
        End If
        ' A person writes "Person~TITLE~First~Last~~" and an organization writes
        ' "Organization~~~~Contact~"; any other classification appends none of these five fields.
        Select Case dtoDebtor.Classification
            Case ExternalSync_Classification.Person_Pupil
                sb.Append("Person~")
                sb.Append(strTitle & "~")
                sb.Append(dtoDebtor.FirstName & "~")
                sb.Append(dtoDebtor.LastName & "~")
                sb.Append("~")
            Case ExternalSync_Classification.Organization_Entity, ExternalSync_Classification.Organization_Tenant
                sb.Append("Organization~")
                sb.Append("~")
                sb.Append("~")
                sb.Append("~")
                sb.Append(dtoDebtor.ContactName & "~")
        End Select
        sb.Append("External~")
        sb.Append(dtoDebtor.AddressLine1 & "~")
        sb.Append(dtoDebtor.AddressLine2 & "~")
        sb.Append("~")
        sb.Append(dtoDebtor.Town & "~")
        sb.Append(dtoDebtor.County & "~")
        sb.Append(dtoDebtor.PostCode & "~")
        sb.Append("Bill To~")
        sb.Append("Standard~")
        sb.Append("Manual Receipt~")
        sb.Append("~")
        sb.Append("~")
        sw.WriteLine(sb.ToString)
    End Sub
    ''' <summary>
    ''' Writes an "I" header record and then one "D" record for each non-zero invoice line, all
    ''' numbered from the shared sequence counter.
    ''' </summary>
    Private Sub WirralWriteInvoice(ByVal sw As StreamWriter, ByVal dtoInvoice As dtoInvoice)
        ' Increment the SequenceNo
        m_SequenceNoWirral = m_SequenceNoWirral + 1
        ' Increment the Running of invoice totals
        m_WirralTotalInvoiceValue += dtoInvoice.TransValue
        Dim sb As New StringBuilder
        sb.Append("I~")
        sb.Append(Format(m_SequenceNoWirral, "0000000") & "~")
        sb.Append(String.Format("IMS{0}~", Format(CInt(dtoInvoice.dtoDebtor.AccountNo), "00000")))
        sb.Append("~")
        ' Transaction dates are written as ddMMyyyy, e.g. 5 March gives "05032024"-style eight
        ' digits.
        sb.Append(Format(dtoInvoice.TransDate, "ddMMyyyy") & "~")
        sb.Append("~")
        sb.Append("Invoice~")
        sb.Append("E491~")
        Dim m As UInteger
        ' From day 1 to 14 the count is 6 for January, falls by one each month to 1 for June, then
        ' wraps to 12 for July down to 7 for December.
        If dtoInvoice.TransDate.Day <= 14 Then
            Select Case dtoInvoice.TransDate.Month
                Case 1
                    m = 6
                Case 2
                    m = 5
                Case 3
                    m = 4
                Case 4
                    m = 3
                Case 5
                    m = 2
                Case 6
                    m = 1
                Case 7
                    m = 12
                Case 8
                    m = 11
                Case 9
                    m = 10
                Case 10
                    m = 9
                Case 11
                    m = 8
                Case 12
                    m = 7
            End Select
        Else
            ' After day 14 every month gets one less than the early-month table, wrapping so June
            ' gives 12; e.g. 20 January gives 5 and 10 January gives 6.
            Select Case dtoInvoice.TransDate.Month
                Case 1
                    m = 5
                Case 2
                    m = 4
                Case 3
                    m = 3
                Case 4
                    m = 2
                Case 5
                    m = 1
                Case 6
                    m = 12
                Case 7
                    m = 11
                Case 8
                    m = 10
                Case 9
                    m = 9
                Case 10
                    m = 8
                Case 11
                    m = 7
                Case 12
                    m = 6

            End Select
        End If
        sb.Append(Format(m, "00") & " MONTHLY~")
        ' The value is written in pence as ten digits: 12.34 becomes 1234, written "0000001234".
        sb.Append(Format(dtoInvoice.TransValue * 100, "0000000000") & "~")
        sw.WriteLine(sb.ToString)
        ' And add invoice lines 
        For Each dtoInvoiceLine In dtoInvoice.dtoInvoiceLineList
            ' Zero-value lines produce no record, use no sequence number and add nothing to the
            ' line total.
            If dtoInvoiceLine.LineValue <> 0 Then
                ' Increment the SequenceNo
                m_SequenceNoWirral = m_SequenceNoWirral + 1

                ' Increment the Runnings totals
                m_WirralTotalInvoiceLineValue += dtoInvoiceLine.LineValue
                sb = New StringBuilder
                sb.Append("D~")
                sb.Append(Format(m_SequenceNoWirral, "0000000") & "~")
                sb.Append(String.Format("IMS{0}~", Format(CInt(dtoInvoice.dtoDebtor.AccountNo), "00000")))
                sb.Append(Format(dtoInvoiceLine.TransLineNo, "00000") & "~")
                sb.Append("~")
                Dim s As String = New String(CType("", Char()))
                Select Case dtoInvoiceLine.SourceType
                    Case 1
                        s = "A"
                    Case 2
                        s = "G"
                    Case 3
                        s = "I"
                End Select
                ' GetLedgerCode's result must not be Nothing, since LedgerCodeDsc is read from it
                ' directly.
                sb.Append(GetLedgerCode(dtoInvoiceLine.LedgerCodeID).LedgerCodeDsc & "~")
                ' Ten-digit pence amount, followed directly by the "~Exempt~" field.
                sb.Append(Format(CDec(dtoInvoiceLine.LineValue * 100), "0000000000"))
                sb.Append("~Exempt~")
                sb.Append("0~")
                sb.Append(Format(dtoInvoice.TransDate, "ddMMyyyy") & "~")
                sb.Append(dtoInvoiceLine.Narrative & "~")
                sb.Append("1~")
                ' The same pence amount written again, this time padded to nine digits.
                sb.Append(Format(CDec(dtoInvoiceLine.LineValue * 100), "000000000") & "~")
                sw.WriteLine(sb.ToString)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the PupilID that owns the given source record, or Nothing when the type is not
    ''' handled or the query result does not parse as a GUID.
    ''' </summary>
    Public Function GetPupilIDBySourceId(ByVal sourceType As String, ByVal SourceId As Guid) As Guid?
        Dim strPupilID As String = ""
        Dim sb As New StringBuilder
        Select Case sourceType
            ' Tuition sources may be a billing period or a tuition detail, so two single-row
            ' queries are joined with UNION and either match can supply the pupil.
            Case ExternalSync_ImportType.Tuition
                sb.Append("Select top 1 ")
                sb.Append("convert(nvarchar(36), tblPupil.PupilID) ")
                sb.Append("from ")
                sb.Append("tblPupil inner join tblPupilTuition ")
                sb.Append("On" & vbTab & "tblPupil.PupilId = tblPupilTuition.PupilId ")
                sb.Append("inner join tblPupilBillingPeriod ")
                sb.Append("On" & vbTab & "tblPupilTuition.PupilTuitionId = tblPupilBillingPeriod.PupilTuitionId ")
                sb.Append("where ")
                sb.Append(String.Format("tblPupilBillingPeriod.PupilBillingPeriod = '{0}'", SourceId))
                sb.Append("union ")
                sb.Append("select top 1 ")
                sb.Append("convert(nvarchar(36),tblPupil.PupilID) ")
                sb.Append("from ")
                sb.Append("tblPupil inner join tblPupilTuition ")
                sb.Append("on" & vbTab & "tblPupil.PupilId = tblPupilTuition.PupilId ")
                sb.Append("inner join tblPupilTuitionDetail ")
                sb.Append("on" & vbTab & "tblPupilTuition.PupilTuitionId = tblPupilTuitionDetail.PupilTuitionId ")
                sb.Append("where ")
                sb.Append(String.Format("tblPupilTuitionDetail.PupilTuitionDetail = '{0}'", SourceId))
            Case ExternalSync_ImportType.Session
                sb.Append("select top 1 ")
                sb.Append("convert(nvarchar(36),tblPupil.PupilID) ")
                sb.Append("from ")
                sb.Append("tblPupil inner join tblGroupMember ")
                sb.Append("on" & vbTab & "tblPupil.PupilID = tblGroupMember.PupilId ")
                sb.Append("where ")
                sb.Append(String.Format("tblGroupMember.GroupMemberId = '{0}'", SourceId))
            Case ExternalSync_ImportType.Hire
                sb.Append("select top 1 ")
                sb.Append("convert(nvarchar(36),tblPupil.PupilID) ")
                sb.Append("from ")
                sb.Append("tblPupil inner join tblResourceHireLoan ")
                sb.Append("on" & vbTab & "tblPupil.PupilId = tblResourceHireLoan.ContactID ")
                sb.Append("where ")
                sb.Append(String.Format("tblResourceHireLoan.HireID  = '{0}'", SourceId))
            Case ExternalSync_ImportType.EventDelegate
                sb.Append("select top 1 ")
                sb.Append("convert(nvarchar(36),tblPupil.PupilID) ")
                sb.Append("from ")
                sb.Append("tblPupil inner join tblGroupMember ")
                sb.Append(vbTab & "on" & vbTab & "tblPupil.PupilID = tblGroupMember.PupilId ")
                sb.Append(" where ")
                sb.Append(String.Format("tblGroupMember.GroupMemberId   = '{0}'", SourceId))
            Case ExternalSync_ImportType.Subscription
                sb.Append("select top 1 ")
                sb.Append("convert(nvarchar(36),tblPupil.PupilID) ")
                sb.Append("from ")
                sb.Append("tblPupil inner join tblSubscriptionMember ")
                sb.Append("on" & vbTab & "tblPupil.PupilID = tblSubscriptionMember.PupilId ")
                sb.Append("where ")
                sb.Append(String.Format("tblSubscriptionMember.SubscriptionMemberId = '{0}'", SourceId))
            ' Unhandled source types return Nothing without running any query.
            Case Else
                Return Nothing
        End Select
        ' The query returns the GUID converted to nvarchar(36), so the single string result is
        ' parsed back with Guid.TryParse.
        Dim strResult As String = GetSqlResultString(sb.ToString)
        Dim pupilGuid As Guid
        If Guid.TryParse(strResult, pupilGuid) Then
            Return pupilGuid
        Else
            Return Nothing
        End If
    End Function


    ''' <summary>
    ''' Splits Narrative into at most four pieces of no more than 36 characters, breaking at the
    ''' last space inside each 36-character window; text left after the fourth piece is dropped and
    ''' Narrative must not be Nothing.
    ''' </summary>
    Private Sub SplitNarrative(ByVal Narrative As String, ByRef Nar1 As String, ByRef Nar2 As String, ByRef Nar3 As String, ByRef Nar4 As String)
        ' Every output starts empty so pieces not reached stay as empty strings.
        Nar1 = ""
        Nar2 = ""
        Nar3 = ""
        Nar4 = ""
        Dim intCount As Integer

        If Narrative.Length = 0 Then
            Exit Sub
        End If

        'Nar 1 processing
        If Narrative.Length <= 36 Then
            Nar1 = Narrative.Trim
            Exit Sub
        End If

        ' LastIndexOf is zero-based, so a space at index 30 makes the piece the first 30
        ' characters; the rest starts at that space and is trimmed.
        intCount = Mid(Narrative, 1, 36).LastIndexOf(" ")
        ' With no space after position zero in the window, the text is cut hard at 36 characters.
        If intCount <= 0 Then
            intCount = 36
        End If
        Nar1 = Mid(Narrative, 1, intCount)
        Narrative = LTrim(Mid(Narrative, intCount + 1)).Trim

        'Nar2 processing
        If Narrative.Length = 0 Then
            Exit Sub
        End If

        If Narrative.Length <= 36 Then
            Nar2 = Narrative.Trim
            Exit Sub
        End If

        intCount = Mid(Narrative, 1, 36).LastIndexOf(" ")
        If intCount <= 0 Then
            intCount = 36
        End If
        Nar2 = Mid(Narrative, 1, intCount)
        Narrative = LTrim(Mid(Narrative, intCount + 1)).Trim

        'Nar3 processing
        If Narrative.Length = 0 Then
            Exit Sub
        End If

        If Narrative.Length <= 36 Then
            Nar3 = Narrative.Trim
            Exit Sub
        End If

        intCount = Mid(Narrative, 1, 36).LastIndexOf(" ")
        If intCount <= 0 Then
            intCount = 36
        End If
        Nar3 = Mid(Narrative, 1, intCount)
        Narrative = LTrim(Mid(Narrative, intCount + 1)).Trim

        'Nar4 processing
        If Narrative.Length = 0 Then
            Exit Sub
        End If

        If Narrative.Length <= 36 Then
            Nar4 = Narrative.Trim
            Exit Sub
        End If

        intCount = Mid(Narrative, 1, 36).LastIndexOf(" ")
        If intCount <= 0 Then
            intCount = 36
        End If
        Nar4 = Mid(Narrative, 1, intCount)
        Narrative = LTrim(Mid(Narrative, intCount + 1)).Trim

    End Sub
    ''' <summary>
    ''' Writes the lines to a new ASCII file only when FileName does not already exist; an existing
    ''' file is left as it is.
    ''' </summary>
    Private Sub WriteTextToFile(ByVal text As List(Of String), ByVal FileName As String)
        ' If our file bulk insert file doesn’t exist then create it
        If File.Exists(FileName) Then
            ' Our bulk insert file already exists ? 
        Else
            ' Create a new bulk insert file
            Using sw As StreamWriter = New StreamWriter(FileName, False, System.Text.Encoding.ASCII)
                sw.AutoFlush = True
                For Each line In text
                    sw.WriteLine(line)
                Next
                sw.Close()
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Loads a comma-separated file into the first sheet of a new workbook, saves it as
    ''' FileLocation\FileSubName.xls and then deletes the source file.
    ''' </summary>
    Private Sub CsvToXls(ByVal FileLocation As String, ByVal FileSubName As String, ByVal FileName As String)
        Dim book As Workbook = New Workbook()
        Dim sheet As Worksheet = book.Worksheets.Add("Sheet1")
        Dim reader As StreamReader
        Dim s As String
        Dim values As New List(Of String())
        Using stream As FileStream = New FileStream(FileName, FileMode.Open)
            reader = New StreamReader(stream)
            While reader.Peek() > -1
                s = reader.ReadLine()
                ' A plain comma split with no quote handling, which is why TruncateForCSV swaps
                ' commas and quotes for spaces in values.
                Dim temp As String() = s.Split(","c)
                values.Add(temp)
            End While
        End Using
        Dim i As Integer = 0
        For Each line In values
            Dim j As Integer = 0
            For Each entry In line

                If IsNumeric(entry) Then
                    ' Column index 8 stays text even when numeric, so a value such as "00123"
                    ' keeps its leading zeros.
                    If j <> 8 Then
                        ' CDec keeps decimal places and long digit strings.
                        Dim newValue As Decimal = CDec(entry)
                        sheet.Rows(i).Cells(j).Value = newValue
                    Else
                        sheet.Rows(i).Cells(j).Value = entry
                    End If
                Else
                    sheet.Rows(i).Cells(j).Value = entry
                End If
                j += 1
            Next
            i += 1
            j = 0
        Next

        ' Saving comes before File.Delete, so an error while saving leaves the source file in
        ' place.
        book.Save(FileLocation + "\" + FileSubName + ".xls")

        book = Nothing
        sheet = Nothing

        File.Delete(FileName)

    End Sub
    ''' <summary>
    ''' Cuts word to at most maxlength characters; word must not be Nothing and maxlength must not
    ''' be negative.
    ''' </summary>
    Private Function Truncate(word As String, maxlength As Integer) As String
        If word.Length <= maxlength Then Return word
        Return word.Substring(0, maxlength)

    End Function
    ''' <summary>
    ''' Truncates first and then replaces each comma or double quote with a space, so the length
    ''' never goes above maxlength.
    ''' </summary>
    Private Function TruncateForCSV(word As String, maxlength As Integer) As String
        Return Truncate(word, maxlength).Replace(",", " ").Replace("""", " ")
    End Function
#End Region ' File Write Functions

#End Region

End Class
