' Image display object that points at an image by key into the loaded image list; cloning copies
' the shared display-object state first and then the key.
Imports System.ComponentModel

Public Class BaseImage
    Inherits DisplayObject

    <Category("Data"),
      Browsable(True),
      [ReadOnly](False),
      Description("The Image Key from the list of loaded Images")>
    Public Property ImageKey As String

    Public Sub New(ByVal Parent As ReportElement,
                   ByVal Name As String)
        MyBase.New(Parent, DisplayObjectTypeEnum.Image, Name)
    End Sub

    Public Overridable Sub CloneBaseImage(ByVal ClonedImageDisplay As ImageDisplay)
        Me.CloneDisplayObject(ClonedImageDisplay)
        ClonedImageDisplay.ImageKey = Me.ImageKey
    End Sub

    ''' <summary>
    ''' Subclasses report BaseImage as their common type.
    ''' </summary>
    Public Overrides Function GetCommonClassType() As System.Type
        Return GetType(BaseImage)
    End Function

End Class
