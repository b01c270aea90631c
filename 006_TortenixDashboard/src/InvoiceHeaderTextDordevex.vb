Friend Class InvoiceHeaderTextDordevex

    Public Sub New()

    End Sub

#Region "Invoice Records"

#Region "SAPFI3 Header Text Line"

    'Field Size	Field Name	         FromCol	ToCol	Notes
    '1	        Type	             1	    1	        Literally 'T' for Text
    '132	    Text Line   	     2	    133	        Spaces - not used by Music Service due to generic invoice data structure being populated to SAPFI2 record
    '16	        Unknown Purpose	134	    149	        Spaces
    'Total Fields: 3	                        149	Total Characters

#End Region

#End Region

    Property TextLine As String

    ''' <summary>
    ''' TextLine must not be Nothing, and longer text is cut to 132 characters. The 16 trailing
    ''' empty fields need a delimiter, or the catch drops the line.
    ''' </summary>
    Public Sub WriteLine(streamWriter As IO.StreamWriter, delimiter As String)
        Try
            Dim line As New OutputFileLine(delimiter)
            With line
                .Add("T", 1)
                .Add(TextLine, 132)
                .AddBlankColumns(16)
            End With
            streamWriter.WriteLine(line.GetLine)
        Catch ex As Exception
            Debug.WriteLine(ex.Message)
            Stop
            Throw
        End Try
    End Sub

End Class
