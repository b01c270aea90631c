''' <summary>
''' Declares an empty view class whose whole behavior comes from its UserControlBaseView base.
''' </summary>
Public Class ucRepairer
    Inherits UserControlBaseView

End Class
