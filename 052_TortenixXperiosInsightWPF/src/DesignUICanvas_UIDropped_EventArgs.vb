''' <summary>
''' Carries one drop on the design canvas: the dropped objects, the report element they landed on,
''' and the drop point, all set once by the constructor as public fields.
''' </summary>
Public Class DesignUICanvas_UIDropped_EventArgs
    Inherits EventArgs
    Public UIDroppedObjects As Object()
    Public UIDropOntoObject As ViewModels.ReportElement
    Public UIDroppedPosition As System.Windows.Point
    Public Sub New(UIDroppedObjects As Object(), UIDropOntoObject As ViewModels.ReportElement, UIDroppedPosition As System.Windows.Point)
        Me.UIDroppedObjects = UIDroppedObjects
        Me.UIDropOntoObject = UIDropOntoObject
        Me.UIDroppedPosition = UIDroppedPosition
    End Sub
End Class
