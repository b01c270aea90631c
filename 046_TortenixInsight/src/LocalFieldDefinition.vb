''' <summary>
''' Holds a local field's type and value and turns the value into VB source text: ToString gives its
''' plain text, and toQuotedString gives a quoted literal with doubled quotes, used where generated
''' code needs an initialiser.
''' </summary>
Public Class LocalFieldDefinition
    Public Property DataType() As System.Type

    <System.ComponentModel.Category("Data")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.ReadOnly(False)> _
    <System.ComponentModel.Description("The data value assigned to this local field")> _
    Public Property DataValue() As [Object]

    Public Sub New(ByVal DataType As Type, ByVal DataValue As Object)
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
    ''' Example: the text He said "hi" becomes "He said ""hi""". Non-string types are quoted after
    ''' ToString, and Nothing gives an empty literal.
    ''' </summary>
    Public Function toQuotedString() As String
        If DataType Is GetType(String) Then
            Dim rtn As String = ""
            If DataValue IsNot Nothing Then
                rtn = CStr(DataValue).Replace("""", """""")
                Dim n As Integer = rtn.IndexOf(Chr(13))
                Do Until n < 0
                    ' A CR LF pair, or a lone CR, becomes
                    ' a break in the literal. Example: a, CR, LF, b gives a" & vbCrLf & "b.
                    If n + 1 < rtn.Length AndAlso rtn.Chars(n + 1) = Chr(10) Then
                        rtn = Mid(rtn, 1, n) & """ & vbCrLf & """ & Mid(rtn, n + 3)
                    Else
                        rtn = Mid(rtn, 1, n) & """ & vbCr & """ & Mid(rtn, n + 2)
                    End If
                    n = rtn.IndexOf(Chr(13))
                Loop
            End If
            Return """" & rtn & """"
        Else
            If DataValue IsNot Nothing Then
                Return """" & DataValue.ToString.Replace("""", """""") & """"
            Else
                Return """"""
            End If
        End If
    End Function

End Class
