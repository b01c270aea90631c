Imports System.Runtime.Serialization

''' <summary>
''' One term of a fee calculation: the dates that CalculationInfoModel reads when it places termly
''' installments (term number n is item n - 1 of CalculationTermInfoList).
''' </summary>
<DataContract>
Public Class CalculationTermInfo

    <DataMember>
    Public Property FromDate As Date

    <DataMember>
    Public Property ToDate As Date

End Class
