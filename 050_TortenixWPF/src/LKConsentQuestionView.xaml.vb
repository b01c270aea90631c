' Code-behind for this view; it inherits LKBaseView and declares nothing else.
Imports System.Windows.Controls

Public Class LKConsentQuestionView
    Inherits Tortenix.Core.WPF.LKBaseView


End Class
