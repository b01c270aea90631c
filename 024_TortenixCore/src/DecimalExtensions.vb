''' <summary>
''' Percentage arithmetic on Decimal values, rounded with Math.Round's default to-even mode, plus a
''' default of zero for a Nothing Decimal.
''' </summary>
Public Module DecimalExtensions

  <Runtime.CompilerServices.Extension()> _
  Public Function Percent(ByVal [Value] As Decimal, Percentage As Decimal, Optional Places As Integer = 2) As Decimal
    Return Math.Round([Value] * Percentage / 100, Places)
  End Function

  <Runtime.CompilerServices.Extension()> _
  Public Function PercentAdd(ByVal [Value] As Decimal, Percentage As Decimal, Optional Places As Integer = 2) As Decimal
    ' Only the added part is rounded, so 10 plus 12.345 percent gives 10 + 1.23 = 11.23.
    Return [Value] + Math.Round([Value] * Percentage / 100, Places)
  End Function

  <Runtime.CompilerServices.Extension()> _
  Public Function PercentSubtract(ByVal [Value] As Decimal, Percentage As Decimal, Optional Places As Integer = 2) As Decimal
    ' Undoes a percentage addition, so 120 with 20 percent gives 120 / 120 * 100 = 100, and a
    ' Percentage of -100 divides by zero.
    Return Math.Round([Value] / (100 + Percentage) * 100, Places)
  End Function

  <Runtime.CompilerServices.Extension()> _
  Public Function OrEmpty(ByVal [Value] As Decimal?) As Decimal
    If [Value].HasValue Then
      Return [Value].Value
    Else
      Return 0
    End If
  End Function

End Module
