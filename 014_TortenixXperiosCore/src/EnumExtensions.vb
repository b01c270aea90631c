Imports System.ComponentModel
Public Module EnumExtensions
    <System.Runtime.CompilerServices.Extension>
    Public Function GetEnumDescription(EnumConstant As [Enum]) As String
        ' Only defined single members work. A combined or undefined value has no matching
        ' field, so GetField returns Nothing and this throws.
        ' Where several names share one value, the first declared is the member and the others are its aliases.
        Dim Field As Reflection.FieldInfo = EnumConstant.GetType().GetFields(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static).FirstOrDefault(Function(f) f.GetValue(Nothing).Equals(EnumConstant))
        Dim Attributes As DescriptionAttribute() =
                    CType(Field.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
        ' Falls back to the member name when there is no Description attribute.
        Return If(Attributes.Length > 0, Attributes(0).Description, Field.Name)
    End Function
End Module
