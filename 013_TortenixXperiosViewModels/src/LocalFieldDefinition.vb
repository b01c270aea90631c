''' <summary>
''' Holds a value together with the Type it should be treated as, and renders it as text, either
''' plainly or as a double-quoted literal. DataType decides the path in both rendering methods:
''' String values are escaped and split at line breaks, and any other type is quoted as its own
''' ToString output without escaping.
''' </summary>
Public Class LocalFieldDefinition
    Public Sub New(ByVal DataType As Type, ByVal DataValue As Object)
        Me.DataType = DataType
        Me.DataValue = DataValue
    End Sub
    Public Overrides Function ToString() As String
        If DataType Is GetType(String) Then
            Return DataValue
        Else
            Return If(DataValue Is Nothing, "", DataValue.ToString)
        End If
    End Function

    ''' <summary>
    ''' Builds a Visual Basic style string literal. Each embedded quote is doubled, and each CRLF
    ''' becomes a closing quote, then &amp; vbCrLf &amp;, then a reopening quote. For example, a"b,
    ''' CRLF, c gives "a""b" &amp; vbCrLf &amp; "c".
    ''' </summary>
    Public Function toQuotedString() As String
        If DataType Is GetType(String) Then
            Dim s As String = ""
            If DataValue IsNot Nothing Then
                s = CStr(DataValue).Replace("""", """""")
                Dim idx As Integer = s.IndexOf(vbCrLf, StringComparison.Ordinal)
                While idx >= 0
                    s = s.Substring(0, idx) + Chr(AscW(""""c)) + " & vbCrLf & " + Chr(AscW(""""c)) + s.Substring(idx + 2)
                    ' Searching again from the start always ends, because the inserted text
                    ' contains no CRLF. A lone CR or LF stays inside the literal unchanged.
                    idx = s.IndexOf(vbCrLf, StringComparison.Ordinal)
                End While
            End If
            Return Chr(AscW(""""c)) + s.ToString + Chr(AscW(""""c))
        Else
            If DataValue IsNot Nothing Then
                Return Chr(AscW(""""c)) + DataValue.ToString + Chr(AscW(""""c))
            Else
                Return Chr(AscW(""""c)) + Chr(AscW(""""c))
            End If
        End If
    End Function

    Public Property DataType() As Type

    Private m_DataValue As Object
    <System.ComponentModel.Category("Data"), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        System.ComponentModel.Description("The data value assigned to this local field")> _
    Public Property DataValue() As Object
        Get
            Return m_DataValue
        End Get
        Set(ByVal Value As Object)
            m_DataValue = Value
        End Set
    End Property
End Class
