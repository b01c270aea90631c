''' <summary>
''' Byte-backed text decorations; Underline Or Strikethrough gives 3, which names no member.
''' </summary>
Public Enum TextDecorationEnum As Byte
    None = 0
    Underline = 1
    Strikethrough = 2
End Enum
