' Declares a campaign view that adds no members of its own to UserControlBaseView.
Imports System.Windows.Controls.Primitives

Public Class CampaignView : Inherits UserControlBaseView
End Class
