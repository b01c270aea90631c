''' <summary>
''' Names, under which the payment dates of EventPaymentViewModel.3.vb key their change
''' notifications, labels, visibility and undo, and name their table and columns to the editor.
''' </summary>
Partial Public Class EventPaymentViewModel

    Public NotInheritable Class Names

        Public Const PaymentDate2 As String = "PaymentDate2"
        Public Const PaymentDate2_Formatted As String = "PaymentDate2_Formatted"
        Public Const PaymentDate2_IsChecked As String = "PaymentDate2_IsChecked"
        Public Const PaymentDate2_Visible As String = "PaymentDate2_Visible"
        Public Const PaymentDate3 As String = "PaymentDate3"
        Public Const PaymentDate3_Formatted As String = "PaymentDate3_Formatted"
        Public Const PaymentDate3_IsChecked As String = "PaymentDate3_IsChecked"
        Public Const PaymentDate3_Visible As String = "PaymentDate3_Visible"
        Public Const PaymentDate4 As String = "PaymentDate4"
        Public Const PaymentDate4_Formatted As String = "PaymentDate4_Formatted"
        Public Const PaymentDate4_IsChecked As String = "PaymentDate4_IsChecked"
        Public Const PaymentDate4_Visible As String = "PaymentDate4_Visible"
        Public Const PaymentDate5 As String = "PaymentDate5"
        Public Const PaymentDate5_Formatted As String = "PaymentDate5_Formatted"
        Public Const PaymentDate5_IsChecked As String = "PaymentDate5_IsChecked"
        Public Const PaymentDate5_Visible As String = "PaymentDate5_Visible"
        Public Const PaymentDate6 As String = "PaymentDate6"
        Public Const PaymentDate6_Formatted As String = "PaymentDate6_Formatted"
        Public Const PaymentDate6_IsChecked As String = "PaymentDate6_IsChecked"
        Public Const PaymentDate6_Visible As String = "PaymentDate6_Visible"
        Public Const PaymentDate7 As String = "PaymentDate7"
        Public Const PaymentDate7_Formatted As String = "PaymentDate7_Formatted"
        Public Const PaymentDate7_IsChecked As String = "PaymentDate7_IsChecked"
        Public Const PaymentDate7_Visible As String = "PaymentDate7_Visible"
        Public Const PaymentDate8 As String = "PaymentDate8"
        Public Const PaymentDate8_Formatted As String = "PaymentDate8_Formatted"
        Public Const PaymentDate8_IsChecked As String = "PaymentDate8_IsChecked"
        Public Const PaymentDate8_Visible As String = "PaymentDate8_Visible"
        Public Const PaymentDate9 As String = "PaymentDate9"
        Public Const tblEventPayment As String = "tblEventPayment"

    End Class

End Class
