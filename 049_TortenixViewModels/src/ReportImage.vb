''' <summary>
''' Holds one image as a byte array together with its type, its name and whether it came from a
''' template, all as public fields set by the constructor.
''' </summary>
Public Class ReportImage
  Public ImageType As ImageTypeEnum
  Public ImageName As String
  Public ImageFromTemplate As Boolean
  Public ImageArray As Byte()

  Public Sub New(ByVal ImageType As ImageTypeEnum, ByVal ImageName As String, ByVal ImageFromTemplate As Boolean, ByVal ImageArray As Byte())
    Me.ImageType = ImageType
    Me.ImageName = ImageName
    Me.ImageFromTemplate = ImageFromTemplate
    Me.ImageArray = ImageArray
  End Sub

  Public Sub Save()

  End Sub

  Public Sub Resize(ByVal MaxHeight As Integer)

  End Sub

End Class
