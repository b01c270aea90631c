''' <summary>
''' Carries a file drop from the view to the view model's DropCommand: the paths of the
''' dropped files, in the order the drop supplied them.
''' </summary>
Public Class TortenixDropEventArgs
    Property DroppedFiles As List(Of String)
End Class
