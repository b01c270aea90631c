''' <summary>
''' Defines no fields or methods; whatever it does is inherited unchanged from LKBaseView.
''' </summary>
Public Class LKLearningDurationView
    Inherits LKBaseView

End Class
