' Parses delimited payment lines from two import layouts into typed fields. Each parser is built
' once with a delimiter and an exact date format, and ProcessLine is then called once per raw
' line. Each call overwrites the current-line fields that the properties expose, and returns False
' when the value or the date fails to parse. Failure messages go into a list that lives as long as
' the instance, so ProcessLineErrors reports every failure seen across all lines processed so far,
' joined by newlines.
Imports System.ServiceModel
Imports System.Security.Cryptography

Imports Tortenix.DataObject.Models
Imports Tortenix.Models
Imports Tortenix.DataObject
Imports Tortenix.Insight
Imports Tortenix.Core
Imports Tortenix.CoreV4


Imports Zendevio.Models
Imports Infragistics.Documents.Excel


Namespace Finance

    Friend Class PaymentLineSolvifen
        Private mDelimiter As String
        ''' <summary>
        ''' Zero-based column indexes into the split line, so the order of members is the file
        ''' layout; reordering them changes which column each field reads.
        ''' </summary>
        Private Enum ColumnPos
            TransRef
            OrigInvoiceNo
            TransValue
            TransDate
            TransSubtype
            Narrative
        End Enum

        ''' <summary>
        ''' This list is never cleared, so one instance collects the errors of a whole import rather
        ''' than of one line.
        ''' </summary>
        Private mProcessLineErrorList As List(Of String) = New List(Of String)

        Private mSourceDateFormat As String
        Private mPaymentRef As String
        Private mOrigTransNo As String
        Private mPaymentValue As Double
        Private mPaymentDate As Date
        Private mPaymentNarrative As String
        Private mMaxLengthNarrative As Integer

        ''' <summary>
        ''' The delimiter is used only through CChar, so only its first character separates columns,
        ''' and an empty delimiter throws there.
        ''' </summary>
        Sub New(delimiter As String, sourceDateFormat As String, maxLengthNarrative As Integer)
            mDelimiter = delimiter
            mSourceDateFormat = sourceDateFormat
            mMaxLengthNarrative = maxLengthNarrative
        End Sub

        Friend Function ProcessLine(lineRaw As String) As Boolean
            Dim Result As Boolean = True
            ' A line with fewer than six columns makes the index reads below throw
            ' IndexOutOfRangeException instead of returning False, and any extra columns are
            ' ignored.
            Dim MyData As String() = lineRaw.Split(CChar(mDelimiter))

            mPaymentRef = MyData(ColumnPos.TransRef)
            mOrigTransNo = MyData(ColumnPos.OrigInvoiceNo)
            ' Double.TryParse reads the number with the current culture. On failure it leaves the
            ' value at 0, and checking goes on, so one line can record both a value error and a
            ' date error.
            If Double.TryParse(MyData(ColumnPos.TransValue), mPaymentValue) = False Then
                mProcessLineErrorList.Add(String.Format("Transaction value '{0}' failed validation for TransRef '{1}'", MyData(ColumnPos.TransValue), mPaymentRef))
                Result = False
            End If
            ' The text must match mSourceDateFormat exactly, with month names and separators read
            ' as en-GB. On failure the date becomes Date's default value, not the previous line's
            ' date.
            If Date.TryParseExact(MyData(ColumnPos.TransDate), mSourceDateFormat, New System.Globalization.CultureInfo("en-GB"), System.Globalization.DateTimeStyles.None, mPaymentDate) = False Then
                mProcessLineErrorList.Add(String.Format("Date value '{0}' failed validation for TransRef '{1}'", MyData(ColumnPos.TransDate), mPaymentRef))
                Result = False
            End If

            ' Example: ref R1, subtype BAC and narrative Rent give 'R1, BAC, Rent', which is 13
            ' characters; with a maximum of 10 it is cut to 'R1, BAC, R'.
            mPaymentNarrative = String.Format("{0}, {1}, {2}",
                                              mPaymentRef,
                                              MyData(ColumnPos.TransSubtype),
                                              MyData(ColumnPos.Narrative))
            If mPaymentNarrative.Length > mMaxLengthNarrative Then
                mPaymentNarrative = mPaymentNarrative.Substring(0, mMaxLengthNarrative)
            End If

            Return Result
        End Function

        ''' <summary>
        ''' Returns an empty string while no line has failed.
        ''' </summary>
        Friend ReadOnly Property ProcessLineErrors As String
            Get
                Return String.Join(Environment.NewLine, mProcessLineErrorList)
            End Get
        End Property
        Friend ReadOnly Property PaymentRef As String
            Get
                Return mPaymentRef
            End Get
        End Property
        Friend ReadOnly Property OrigTransNo As String
            Get
                Return mOrigTransNo
            End Get
        End Property
        Friend ReadOnly Property PaymentValue As Double
            Get
                Return mPaymentValue
            End Get
        End Property
        Friend ReadOnly Property TransDate As Date
            Get
                Return mPaymentDate
            End Get
        End Property
        Friend ReadOnly Property PaymentNarrative As String
            Get
                Return mPaymentNarrative
            End Get
        End Property

    End Class


    ''' <summary>
    ''' Same rules as PaymentLineSolvifen for a four-column layout, with no narrative and no
    ''' truncation.
    ''' </summary>
    Friend Class PaymentLineDratevo
        Private mDelimiter As String
        ''' <summary>
        ''' Columns are read in the order invoice number, receipt date, amount and reference. A line
        ''' with fewer than four columns throws at the index reads.
        ''' </summary>
        Private Enum ColumnPos
            InvoiceNumber
            ReceiptDate
            Amount
            ReceiptReference
        End Enum

        Private mProcessLineErrorList As List(Of String) = New List(Of String)

        Private mSourceDateFormat As String
        Private mReceiptReference As String
        Private mInvoiceNumber As String
        Private mPaymentValue As Double
        Private mReceiptDate As Date

        Sub New(delimiter As String, sourceDateFormat As String)
            mDelimiter = delimiter
            mSourceDateFormat = sourceDateFormat
        End Sub

        Friend Function ProcessLine(lineRaw As String) As Boolean
            Dim Result As Boolean = True
            Dim MyData As String() = lineRaw.Split(CChar(mDelimiter))

            mReceiptReference = MyData(ColumnPos.ReceiptReference)
            mInvoiceNumber = MyData(ColumnPos.InvoiceNumber)
            If Double.TryParse(MyData(ColumnPos.Amount), mPaymentValue) = False Then
                ' The message keeps the TransRef wording of the other layout but quotes the
                ' receipt reference.
                mProcessLineErrorList.Add(String.Format("Transaction value '{0}' failed validation for TransRef '{1}'", MyData(ColumnPos.Amount), mReceiptReference))
                Result = False
            End If
            If Date.TryParseExact(MyData(ColumnPos.ReceiptDate), mSourceDateFormat, New System.Globalization.CultureInfo("en-GB"), System.Globalization.DateTimeStyles.None, mReceiptDate) = False Then
                mProcessLineErrorList.Add(String.Format("Date value '{0}' failed validation for TransRef '{1}'", MyData(ColumnPos.ReceiptDate), mReceiptReference))
                Result = False
            End If

            Return Result
        End Function

        Friend ReadOnly Property ProcessLineErrors As String
            Get
                Return String.Join(Environment.NewLine, mProcessLineErrorList)
            End Get
        End Property
        Friend ReadOnly Property ReceiptReference As String
            Get
                Return mReceiptReference
            End Get
        End Property
        Friend ReadOnly Property InvoiceNumber As String
            Get
                Return mInvoiceNumber
            End Get
        End Property
        Friend ReadOnly Property PaymentValue As Double
            Get
                Return mPaymentValue
            End Get
        End Property
        Friend ReadOnly Property ReceiptDate As Date
            Get
                Return mReceiptDate
            End Get
        End Property

    End Class

End Namespace
