Public Module DecimalExtensions
    ''' <summary>Calculates a percent on the incoming value</summary>
    <System.Runtime.CompilerServices.Extension>
    Public Function Percent(Value As Decimal, Percentage As Decimal, Optional Places As Integer = 2) As Decimal
        ' Math.Round on Decimal rounds halves to even: 1% of 12.5 is 0.125, which gives 0.12.
        Return Math.Round((Value * Percentage) / 100, Places)
    End Function
    ''' <summary>Calculates a percent on the incoming value and ADDS</summary>
    <System.Runtime.CompilerServices.Extension>
    Public Function PercentAdd(Value As Decimal, Percentage As Decimal, Optional Places As Integer = 2) As Decimal
        ' Only the percent part is rounded, not the total: 100 at 17.5 gives 117.50.
        Return Value + Math.Round((Value * Percentage) / 100, Places)
    End Function
    ''' <summary>Calculates a percent on the incoming value and SUBTRACTS</summary>
    <System.Runtime.CompilerServices.Extension>
    Public Function PercentSubtract(Value As Decimal, Percentage As Decimal, Optional Places As Integer = 2) As Decimal
        ' This strips a percentage already included, so it is not the reverse of PercentAdd's
        ' arithmetic: 120 at 20 gives 100, not 96.
        Return Math.Round((Value / (100 + Percentage)) * 100, Places)
    End Function
    <System.Runtime.CompilerServices.Extension>
    Public Function OrEmpty(Value As Decimal?) As Decimal
        ' New Decimal is zero.
        Return If(Value.HasValue, Value.Value, New Decimal)
    End Function
End Module
