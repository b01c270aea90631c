''' <summary>
''' Base control giving subclasses a shared UpdateContext field.
''' </summary>
Public Class DataBoundUserControlBase
    Protected UpdateContext As Tortenix.DataObject.UpdateContext

End Class
