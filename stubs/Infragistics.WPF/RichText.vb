' Stands in for the rich text document and editor of the commercial WPF control library (Infragistics.Documents.RichText,
' its Html loading, and Infragistics.Controls.Editors.XamRichTextEditor), which can't be had: the document keeps the
' HTML it was loaded from and its plain text; the editor shows that text in a read-only WPF RichTextBox.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

Namespace Infragistics.Documents.RichText

    ''' <summary>The highlight colours a run of text can carry.</summary>
    Public Enum HighlightColor
        None
        Black
        Blue
        Cyan
        Green
        Magenta
        Red
        Yellow
        White
        DarkBlue
        DarkCyan
        DarkGreen
        DarkMagenta
        DarkRed
        DarkYellow
        DarkGray
        LightGray
    End Enum

    ''' <summary>A document: the HTML it was loaded from, and its text.</summary>
    Public Class RichTextDocument
        Public Property Html As String = ""

        ''' <summary>The text of the document: Html without tags, with block ends as line breaks.</summary>
        Public ReadOnly Property PlainText As String
            Get
                Dim text = Regex.Replace(Html, "<(script|style)[^>]*>.*?</\1>", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                text = Regex.Replace(text, "<br\s*/?>|</(p|div|li|tr|h[1-6])>", vbLf, RegexOptions.IgnoreCase)
                text = Regex.Replace(text, "<[^>]+>", "")
                Return WebUtility.HtmlDecode(text).Trim()
            End Get
        End Property
    End Class

End Namespace

Namespace Infragistics.Documents.RichText.Html

    Public Class HtmlLoadOptions
    End Class

    Public Module HtmlExtensions
        ''' <summary>Loads the HTML that stream holds (UTF-8 unless it starts with another byte order mark).</summary>
        <System.Runtime.CompilerServices.Extension>
        Public Sub LoadFromHtml(document As RichTextDocument, stream As Stream, options As HtmlLoadOptions)
            Using reader As New StreamReader(stream, Encoding.UTF8, True, 4096, True)
                document.Html = reader.ReadToEnd()
            End Using
        End Sub
    End Module

End Namespace

Namespace Infragistics.Controls.Editors

    ''' <summary>The rich text editor: shows its Document's text.</summary>
    Public Class XamRichTextEditor
        Inherits ContentControl

        Public Shared ReadOnly DocumentProperty As DependencyProperty = DependencyProperty.Register(
            "Document", GetType(Infragistics.Documents.RichText.RichTextDocument), GetType(XamRichTextEditor),
            New PropertyMetadata(Nothing, AddressOf OnDocumentChanged))

        Private ReadOnly m_Box As New RichTextBox() With {.IsReadOnly = True}

        Public Sub New()
            Content = m_Box
        End Sub

        Public Property Document As Infragistics.Documents.RichText.RichTextDocument
            Get
                Return DirectCast(GetValue(DocumentProperty), Infragistics.Documents.RichText.RichTextDocument)
            End Get
            Set(value As Infragistics.Documents.RichText.RichTextDocument)
                SetValue(DocumentProperty, value)
            End Set
        End Property

        Private Shared Sub OnDocumentChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim editor = DirectCast(d, XamRichTextEditor)
            Dim doc = TryCast(e.NewValue, Infragistics.Documents.RichText.RichTextDocument)
            editor.m_Box.Document = New System.Windows.Documents.FlowDocument(
                New System.Windows.Documents.Paragraph(New System.Windows.Documents.Run(If(doc Is Nothing, "", doc.PlainText))))
        End Sub
    End Class

End Namespace
