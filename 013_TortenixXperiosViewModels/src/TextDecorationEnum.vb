''' <summary>
''' Names the text decoration choices in one byte each, with None as zero, the default.
''' </summary>
Public Enum TextDecorationEnum As Byte
    None = 0
    Underline = 1
    Strikethrough = 2

End Enum
