' Declares a two-member enumeration with no behaviour of its own.
Imports System


Public Enum ApplicationDependantEnum
  ''' <summary>
  ''' Being first, None has value zero, the default.
  ''' </summary>
  None
  ApplicationLineModel
End Enum


#If CLIENT Then

#End If
