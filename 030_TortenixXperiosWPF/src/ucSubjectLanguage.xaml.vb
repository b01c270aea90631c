Imports System.Windows.Controls
Imports Infragistics.Windows.DataPresenter

Partial Public Class ucSubjectLanguage
    Inherits UserControlBaseView

    ''' <summary>
    ''' Loads the XAML list, whose rows bind to SubjectLanguageList on the DataContext.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

End Class
