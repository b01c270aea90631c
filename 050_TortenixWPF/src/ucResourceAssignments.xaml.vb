Imports System.Windows.Controls


''' <summary>
''' The legend takes its entries from pieChart, so keep that element name.
''' </summary>
Public Class ucResourceAssignments
    Inherits Tortenix.Core.WPF.UserControlBaseView
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

End Class
