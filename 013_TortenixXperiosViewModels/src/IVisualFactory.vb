' Declares measuring a text string's size for a font family, size, style and weight, returned as a
' VisualSize.
Imports Tortenix.Xperios.Core

Public Interface IVisualFactory

    Function GetTextSize(Text As String,
                           FontFamilyName As String,
                           Fontsize As Short,
                           FontStyle As TortenixCoreEnums.FontStyleEnum,
                           FontWeight As TortenixCoreEnums.FontWeightEnum) As VisualSize

End Interface
