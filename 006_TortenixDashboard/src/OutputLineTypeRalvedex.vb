''' <summary>
''' Distinguishes header lines from detail lines in generated output.
''' </summary>
Public Enum OutputLineTypeRalvedex As Integer
    HeaderLine = 0
    DetailLine = 1
End Enum
