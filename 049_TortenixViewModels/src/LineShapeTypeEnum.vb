''' <summary>
''' Line shape kinds numbered from 0: free, vertical, horizontal.
''' </summary>
Public Enum LineShapeTypeEnum
    Free
    Vertical
    Horizontal
End Enum
