''' <summary>
''' Carries the dragged toolbox item's type and name; both fields are assigned after construction.
''' </summary>
Public Class DesignUIToolBoxItemSelected_EventArgs
    Inherits EventArgs
    Public DragElementType As ViewModels.FieldExplorerItemTypeEnum
    Public DragElementName As String
    Public Sub New()
        MyBase.New
    End Sub
End Class
