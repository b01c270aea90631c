' Turns RTF into HTML by loading it into an unseen RichTextBox and walking its plain text one
' character at a time. Each character is selected so that the control reports its colour, back
' colour, font and alignment. Whenever these differ from the previous character, a new styled span
' is opened. The rtf setter and the string constructor load the same control, so html and Text
' always reflect the last RTF loaded. html rebuilds its output on every read, and line feeds
' become <br /> tags once the whole string is built.
Imports System
Imports System.Drawing
Imports System.Windows.Forms


Public Class RTFtoHTML
    ''' <summary>
    ''' Never shown. It parses the RTF and gives per-character formatting through its selection,
    ''' which GetHtml moves as it runs.
    ''' </summary>
    Private _rtfSource As New RichTextBox

    Public Property rtf() As String

        Get

            Return _rtfSource.Rtf
        End Get

        Set(Value As String)

            _rtfSource.Rtf = Value
        End Set

    End Property

    Public Sub New()

    End Sub

    Public Sub New(ByVal rtf As String)

        _rtfSource.Rtf = rtf

    End Sub

    Public ReadOnly Property html() As String

        Get
            Return GetHtml()

        End Get

    End Property

    Public ReadOnly Property Text() As String

        Get
            Return _rtfSource.Text

        End Get

    End Property

    ''' <summary>
    ''' Named colours give their lower-case name, so Color.Red becomes "red". Any other colour's
    ''' Name is its ARGB hex, such as "ff336699"; keeping the last six digits drops the alpha and
    ''' yields "#336699".
    ''' </summary>
    Private Function HtmlColorFromColor(ByRef clr As Color) As String

        Dim retVal As String
        retVal = ""
        If clr.IsNamedColor Then
            retVal = clr.Name.ToLower
        Else            'strip out the aplha from the color HEX value and let it default..
            retVal = clr.Name()
            If retVal.Length > 6 Then
                retVal = retVal.Substring(retVal.Length - 6, 6)
            End If
            retVal = "#" & retVal
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Builds a CSS font shorthand of style, variant, weight, size/line-height and family. A bold,
    ''' upright 12-point Arial font gives "normal normal bold 12pt/normal Arial". The invariant
    ''' culture keeps a point as the decimal mark, so 10.5 points is written "10.5pt" in every
    ''' locale.
    ''' </summary>
    Private Function HtmlFontStyleFromFont(ByRef fnt As Font) As String
        Dim strOut As String
        strOut = ""
        If fnt.Italic Then
            strOut &= "italic "

        Else
            strOut &= "normal "
        End If

        strOut &= "normal "

        If fnt.Bold Then
            strOut &= "bold "

        Else
            strOut &= "normal "
        End If

        strOut &= fnt.SizeInPoints.ToString(System.Globalization.CultureInfo.InvariantCulture) & "pt" & "/normal "
        strOut &= fnt.FontFamily.Name

        Return strOut
    End Function

    Private Function GetHtml() As String

        Dim strOut As String

        strOut = "<div>"


        ' These hold the formatting of the currently open span. Their starting values never decide
        ' anything, because at i = 0 the i <> 0 test alone forces a span.
        Dim lastColor As Color = Color.Black
        Dim lastBack As Color = Color.Black
        Dim lastFont As Font = _rtfSource.Font
        Dim lastAlign As HorizontalAlignment = HorizontalAlignment.Left

        For i As Integer = 0 To _rtfSource.Text.Length - 1

            ' Selecting one character makes every Selection property describe that character
            ' alone.
            _rtfSource.Select(i, 1)

            ' The fallback font is assigned to the control itself, so it also changes that
            ' character in what the rtf property returns afterwards.
            If _rtfSource.SelectionFont Is Nothing Then
                _rtfSource.SelectionFont = New Font("Arial", 12)
            End If

            ' Fonts are compared by value rather than by reference, because each selection
            ' returns a new Font object.
            If Not (i <> 0 AndAlso
                    _rtfSource.SelectionColor = lastColor AndAlso
                    lastBack = _rtfSource.SelectionBackColor AndAlso
                    lastFont.Equals(_rtfSource.SelectionFont)) OrElse
                lastAlign <> _rtfSource.SelectionAlignment Then

                ' Each change closes the span opened for the previous run before opening the next;
                ' the first character has none to close.
                If i <> 0 Then

                    strOut &= "</span>"

                End If

                ' text-align takes the enum's name, such as "Left" or "Center".
                strOut &= "<span style=""color:" & HtmlColorFromColor(_rtfSource.SelectionColor) & _
                ";background-color:" & HtmlColorFromColor(_rtfSource.SelectionBackColor) & _
                ";font:" & HtmlFontStyleFromFont(_rtfSource.SelectionFont) & _
                ";text-align:" & _rtfSource.SelectionAlignment.ToString() & """>"

                lastColor = _rtfSource.SelectionColor
                lastBack = _rtfSource.SelectionBackColor
                lastFont = _rtfSource.SelectionFont
                lastAlign = _rtfSource.SelectionAlignment

            End If

            ' Each half of a surrogate pair is kept as it is; encoding it alone would turn it into U+FFFD.
            strOut &= If(Char.IsSurrogate(_rtfSource.Text, i), _rtfSource.Text.Substring(i, 1), System.Net.WebUtility.HtmlEncode(_rtfSource.Text.Substring(i, 1)))

        Next

        ' Closes the last open span. Empty text opens none, so the result is just "<div></div>".
        If _rtfSource.Text.Length > 0 Then
            strOut &= "</span>"
        End If

        strOut &= "</div>"

        '// And, we need to replace any line breaks with the <br /> tag..

        strOut = strOut.Replace(Convert.ToChar(10), "<br />")

        ' Line feeds pass through HtmlEncode unchanged, so the replace reaches every break,
        ' including those inside spans.
        Return strOut

    End Function

End Class
