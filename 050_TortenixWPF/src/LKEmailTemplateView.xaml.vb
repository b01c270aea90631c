' Declares the email template view's code-behind, adding no members beyond those inherited from
' LKBaseView.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.WPF
Imports Tortenix.ViewModels

Public Class LKEmailTemplateView
    Inherits LKBaseView

End Class
