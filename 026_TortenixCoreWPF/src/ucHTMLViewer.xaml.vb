Imports System.IO
Imports System.Text
Imports Infragistics.Documents.RichText
Imports Infragistics.Documents.RichText.Html
Imports Infragistics.Controls.Editors
Imports System.ComponentModel
Imports System.Windows.Threading
Imports System.Windows
Public Class ucHTMLViewer
    Implements INotifyPropertyChanged

    
    ''' <summary>
    ''' The default is an empty string. Each new value is parsed as HTML and replaces the editor's
    ''' whole document.
    ''' </summary>
    Public Shared ReadOnly HTMLProperty As DependencyProperty = DependencyProperty.Register("HTML", GetType(String), GetType(ucHTMLViewer), New PropertyMetadata(String.Empty, AddressOf OnHTMLPropertyChanged))

    Public Property HTML As String
        Get
            Return CStr(GetValue(HTMLProperty))
        End Get
        Set(value As String)
            SetValue(HTMLProperty, value)
        End Set
    End Property

    Private Shared Sub OnHTMLPropertyChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)

        Dim ctrl As ucHTMLViewer
        ' The callback is registered only for ucHTMLViewer, so d is always this control or a
        ' subclass.
        ctrl = d

        ctrl.OnHTMLPropertyChanged(e)

    End Sub

    Protected Overridable Sub OnHTMLPropertyChanged(e As DependencyPropertyChangedEventArgs)


        ' Nothing clears the editor instead of loading an empty document.
        If e.NewValue Is Nothing Then
            txtBody.Document = Nothing
        Else
            ' The string is encoded as UTF-8 bytes because the HTML loader reads from a stream.
            Dim MemOut As New MemoryStream(Encoding.UTF8.GetBytes(CStr(e.NewValue)))
            MemOut.Position = 0

            Dim document As New RichTextDocument()

            'Load the stream containing the html content into the document
            document.LoadFromHtml(MemOut, Nothing)

            ' A new document is built on every change instead of editing the current one.
            txtBody.Document = document
        End If
    End Sub

#Region " INotifyPropertyChanged Implementation"

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged


    ''' <summary>
    ''' Notify the View of a change in a particular property.  Note that the View might release events
    ''' after calling this, hence the call to fire the PropertyValueChanged action.
    ''' </summary>
    ''' <param name="propertyName"></param>
    ''' <remarks></remarks>
    Protected Friend Sub NotifyPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        PropertyValueChanged(propertyName)

    End Sub

#End Region

    ''' <summary>
    ''' Called after PropertyChanged is raised; the base version does nothing.
    ''' </summary>
    Public Overridable Sub PropertyValueChanged(ByVal PropertyName As Object)
        'over-ride in inheriting class.
    End Sub

End Class
