Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' The base type UserControl comes from the XAML root, not from this partial class.
''' </summary>
Public Class InsightDocumentReportView

    Public Sub New()

        ' This call is required by the designer.
        Me.InitializeComponent()

    End Sub

End Class
