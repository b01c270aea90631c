Partial Public Class ucProspectusItemSubject
    Inherits UserControlBaseView
End Class
