Imports System.Windows.Controls

Partial Public Class LKAssessmentView
    Inherits LKBaseView

    ''' <summary>
    ''' AdditionalFilterArea is Nothing until InitializeComponent has loaded the XAML.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub


End Class
