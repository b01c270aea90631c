' Holds a local field's declared type and value, and renders the value either as plain text or as
' a Visual Basic string literal for use as a field initializer in generated code.
Imports Tortenix.Core

Public Class LocalFieldDefinition

    Private m_DataType As System.Type
    Property DataType() As System.Type
        Get
            Return m_DataType
        End Get
        Set(ByVal Value As System.Type)
            m_DataType = Value
        End Set
    End Property

    Private m_DataValue As Object
    <System.ComponentModel.Category("Data"), System.ComponentModel.Browsable(True), System.ComponentModel.ReadOnly(False), System.ComponentModel.Description("The data value assigned to this local field")> Property DataValue() As Object
        Get
            Return m_DataValue
        End Get
        Set(ByVal Value As Object)
            m_DataValue = Value
        End Set
    End Property

    Public Sub New(ByVal DataType As System.Type, ByVal DataValue As Object)
        Me.DataType = DataType
        Me.DataValue = DataValue
    End Sub

    Public Overrides Function ToString() As String
        If DataType Is GetType(String) Then
            Return CStr(DataValue)
        Else
            Return If(DataValue Is Nothing, "", DataValue.ToString)
        End If
    End Function

    ''' <summary>
    ''' Turns a String value into a literal by doubling quotes and splicing line breaks in as
    ''' constants. For example, a"b, then CR LF, then c becomes "a""b" &amp; vbCrLf &amp; "c".
    ''' </summary>
    Function toQuotedString() As String
        If DataType Is GetType(String) Then
            Dim parsedString As String = ""
            If Not DataValue Is Nothing Then
                parsedString = CStr(DataValue).Replace("""", """""")
                Dim i As Integer = parsedString.IndexOf(Chr(13))
                Do While Not i < 0
                    ' A CR followed by LF is consumed as one vbCrLf; a lone CR becomes vbCr. The
                    ' text inserted contains no CR, so the loop ends.
                    Dim n As Integer = If(i + 1 < parsedString.Length AndAlso parsedString.Chars(i + 1) = Chr(10), 2, 1)
                    parsedString = parsedString.Substring(0, i) & """ & " & If(n = 2, "vbCrLf", "vbCr") & " & """ & parsedString.Substring(i + n)
                    i = parsedString.IndexOf(Chr(13))
                Loop
            End If
            Return """" & parsedString & """"
        Else
            ' A non-string value is quoted from its ToString text without escaping, and Nothing
            ' becomes an empty literal.
            If Not DataValue Is Nothing Then
                Return """" & DataValue.ToString & """"
            Else
                Return """"""
            End If
        End If
    End Function

End Class
