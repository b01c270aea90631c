' Measures the size of a text string for a given font family, size, style and weight.
Partial Public Interface IVisualFactory

  Function GetTextSize(Text As String, FontFamilyName As String, Fontsize As Short, FontStyle As TortenixCoreEnums.FontStyleEnum, FontWeight As TortenixCoreEnums.FontWeightEnum) As VisualSize

End Interface
