' Code-behind whose constructor loads this control's XAML layout through InitializeComponent.
Imports System.Windows.Controls

Public Class NoteOfInterestAreaView
    Inherits UserControlBaseView

    Public Sub New()
        Me.InitializeComponent()
    End Sub
End Class
