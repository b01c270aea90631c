Imports System.Windows.Controls
''' <summary>
''' The list binds no ItemsSource in markup, and each row renders as ucDiaryItem.
''' </summary>
Public Class ucDiaryList
    Inherits UserControl
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

End Class
