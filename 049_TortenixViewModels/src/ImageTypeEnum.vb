''' <summary>
''' Image file formats, numbered 0 to 4 in declared order.
''' </summary>
Public Enum ImageTypeEnum
    BMP
    GIF
    JPG
    PNG
    TIF
End Enum
