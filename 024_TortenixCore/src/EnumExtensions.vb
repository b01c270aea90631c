Imports System.ComponentModel
Imports System.Runtime.CompilerServices

Public Module EnumExtensions
  ''' <summary>
  ''' Gets the description from an Enum Constant
  ''' (the <see cref="DescriptionAttribute"/> if available, otherwise the Enum Constant name)
  ''' </summary>
  ''' <param name="EnumConstant">The Enum Constant for which to calculate its Description</param>
  ''' <returns></returns>
  <Extension()>
  Public Function GetEnumDescription(ByVal EnumConstant As [Enum]) As String

    Dim fi = EnumConstant.GetType.GetField(EnumConstant.ToString)

    Dim da() As DescriptionAttribute = _
        DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False),  _
    DescriptionAttribute())

    If (da.Length > 0) Then
      Return (da(0).Description)
    Else
      Return EnumConstant.ToString()
    End If

  End Function
End Module
