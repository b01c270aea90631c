' Writes an invoice detail line: WriteCommon adds the shared DLMDTL columns, then two empty quoted
' notes columns fill the positions where a credit line puts its reason and narrative.
Imports System.IO
Friend Class InvoiceLineLineSolvifen
    Inherits ItemLineBaseSolvifen

#Region " Constructor "
    Public Sub New()
        MyBase.New()
    End Sub
#End Region

#Region " IO - Write Line "
    Public Sub WriteLine(ByVal streamWriter As StreamWriter, ByVal delimiter As String, ByVal formatCurrency As String, ByVal formatDateTime As String)

        Dim line As New OutputFileLine(delimiter)
        ' This must run first so the shared columns and formats are in place before the notes
        ' columns are added.
        Me.WriteCommon(line, formatCurrency, formatDateTime)

        With line

            .AddWrapSpeechMarks(String.Empty, 40)        ' BASICALLY A NOTES FIELD IS THIS
            .AddWrapSpeechMarks(String.Empty, 100)    ' Currently NULL: ALWAYS NULL

        End With

        ' Write the line
        streamWriter.WriteLine(line.GetLine)

    End Sub

#End Region

End Class
