''' <summary>
''' Empty class whose only behaviour is inherited from UserControlBaseView.
''' </summary>
Public Class ucBookerSummary
    Inherits UserControlBaseView
 

End Class
