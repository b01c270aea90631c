''' <summary>
''' Builds one delimited text line in a StringBuilder. The first field is appended without a
''' delimiter. AddDelimiterToFormats then rewrites every format to start with the delimiter, so each
''' later field is preceded by it: with ",", adding "H" then "ZOR" gives "H,ZOR". Currency and date
''' formats must be set before the first field is added, or they lack the delimiter prefix.
''' </summary>
Friend Class OutputFileLine

    Private mFormat As String = "{0}"
    Private mFormatCurrency As String
    Private mFormatCurrencyRaw As String
    Private mFormatDateTime As String
    Private mFormatDateTimeRaw As String
    Private mFormatWrapped As String = """{0}"""
    Private mSB As New System.Text.StringBuilder
    Private mDelimiter As String = String.Empty
    Private isLineBlank As Boolean = True

    Friend Sub New(delimiter As String)
        ' A delimiter made only of whitespace, a tab included, counts as none, so the fields run
        ' together.
        mDelimiter = If(String.IsNullOrWhiteSpace(delimiter), String.Empty, delimiter)
    End Sub

    Friend WriteOnly Property FormatCurrency As String
        Set(value As String)
            mFormatCurrencyRaw = value.Trim
            mFormatCurrency = "{0:" & mFormatCurrencyRaw & "}"
        End Set
    End Property

    Friend WriteOnly Property FormatDateTime As String
        Set(value As String)
            mFormatDateTimeRaw = value.Trim
            mFormatDateTime = "{0:" & mFormatDateTimeRaw & "}"
        End Set
    End Property

    ''' <summary>
    ''' Appends columns times width spaces, so 3 and 4 give 12, and adds no delimiters.
    ''' </summary>
    Friend Sub AddBlankColumns(ByVal columns As Integer, ByVal width As Integer)
        mSB.Append(New String(" "c, columns * width))
    End Sub

    Friend Sub AddBlankColumns(ByVal columns As Integer)
        If String.IsNullOrEmpty(mDelimiter) Then
            Throw New Exception("Delimiter char is blank")
        End If
        ' Appends one delimiter character per column, using only the first character of the
        ' delimiter.
        mSB.Append(New String(CChar(mDelimiter), columns))
    End Sub

    Friend Sub Add(field As String, width As Integer)
        ' A Nothing field throws in TextFormatToWidth, which reads its Length.
        mSB.AppendFormat(mFormat, TextFormatToWidth(field, width))
        If isLineBlank Then
            AddDelimiterToFormats()
        End If
    End Sub

    Friend Sub AddWrapSpeechMarks(field As String, width As Integer)
        mSB.AppendFormat(mFormatWrapped, TextFormatToWidth(field, width))
        If isLineBlank Then
            AddDelimiterToFormats()
        End If
    End Sub

    Friend Sub AddCurrency(field As Double)
        mSB.AppendFormat(mFormatCurrency, field)
        If isLineBlank Then
            AddDelimiterToFormats()
        End If
    End Sub

    Friend Sub AddDateTime(field As Date)
        mSB.AppendFormat(mFormatDateTime, field)
        If isLineBlank Then
            AddDelimiterToFormats()
        End If
    End Sub

    Friend Function GetLine() As String
        Return mSB.ToString
    End Function

    Private Function TextFormatToWidth(value As String, width As Integer) As String
        If value.Length > width Then
            Debug.WriteLine(String.Format("*** Trimmed Line '{0}' from {1} to {2} chars", value, value.Length, width))
            Return value.Substring(0, width)
        Else
            Return value
        End If
    End Function

    Private Sub AddDelimiterToFormats()
        ' The braces are passed in as arguments so that a literal placeholder comes out. With "|"
        ' and a currency pattern of N2, mFormat becomes |{0} and mFormatCurrency becomes |{0:N2}.
        mFormat = String.Format("{0}{1}0{2}", mDelimiter, ("{"), ("}"))
        mFormatWrapped = String.Format("{0}""{1}0{2}""", mDelimiter, ("{"), ("}"))
        mFormatCurrency = String.Format("{0}{1}0:{2}{3}", mDelimiter, ("{"), mFormatCurrencyRaw, ("}"))
        mFormatDateTime = String.Format("{0}{1}0:{2}{3}", mDelimiter, ("{"), mFormatDateTimeRaw, ("}"))
        isLineBlank = False
    End Sub

End Class
