Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' Markup declares one empty two-column Tab0_Col0 grid under the view model's View.
''' </summary>
Public Class LearningDurationView
    Inherits UserControlBaseView

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
