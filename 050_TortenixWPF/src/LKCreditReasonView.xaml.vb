' Code-behind for this view; any logic must come from LKBaseView.
Imports System.Windows.Controls

Public Class LKCreditReasonView
    Inherits Tortenix.Core.WPF.LKBaseView

End Class
