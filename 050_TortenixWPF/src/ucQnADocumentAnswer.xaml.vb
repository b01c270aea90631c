Imports System.Windows.Controls

''' <summary>
''' View only: the question list and add button bind to Items and ActionAddUri on the DataContext.
''' </summary>
Public Class ucQnADocumentAnswer
    Inherits Tortenix.Core.WPF.UserControlBaseView
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub


End Class
