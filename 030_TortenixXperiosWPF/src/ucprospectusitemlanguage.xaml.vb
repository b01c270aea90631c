Partial Public Class ucProspectusItemLanguage
    Inherits UserControlBaseView
End Class
