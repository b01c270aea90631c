Imports System.ComponentModel
Public Module EnumExtensions
    <System.Runtime.CompilerServices.Extension>
    Public Function GetEnumDescription(EnumConstant As [Enum]) As String
        ' Only defined single members work. A combined or undefined value has no matching
        ' field, so GetField returns Nothing and this throws.
        Dim Attributes As DescriptionAttribute() =
                    CType(EnumConstant.GetType().GetField(EnumConstant.ToString()).GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
        ' Falls back to the member name when there is no Description attribute.
        Return If(Attributes.Length > 0, Attributes(0).Description, EnumConstant.ToString())
    End Function
End Module
