' Code-behind for this view; all behaviour comes from inheriting LKBaseView.
Imports System.Windows.Controls

Public Class LKCampaignView
    Inherits Tortenix.Core.WPF.LKBaseView

End Class
