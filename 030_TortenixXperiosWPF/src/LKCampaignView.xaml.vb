''' <summary>
''' Declares no members; LKBaseView provides everything this type does at runtime.
''' </summary>
Public Class LKCampaignView
    Inherits LKBaseView

End Class
