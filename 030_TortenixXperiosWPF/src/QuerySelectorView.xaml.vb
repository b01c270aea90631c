Imports Tortenix.Core.WPF

''' <summary>
''' Grid QuerySelect in row 1 is empty in markup; row 0 keeps a fixed 40-unit strip.
''' </summary>
Public Class QuerySelectorView
    Inherits Tortenix.Core.WPF.UserControlBaseView

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

End Class
