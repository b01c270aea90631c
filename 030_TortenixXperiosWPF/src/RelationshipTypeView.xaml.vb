' Code-behind whose constructor loads the XAML layout for this UserControlBaseView subclass.
Imports System.Windows.Controls

Public Class RelationshipTypeView
    Inherits UserControlBaseView

    Public Sub New()
        Me.InitializeComponent()
    End Sub
End Class
