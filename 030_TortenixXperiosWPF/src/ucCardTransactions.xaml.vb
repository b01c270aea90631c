Imports System.Windows
Imports System.Windows.Controls

Partial Public Class ucCardTransactions : Inherits UserControlBaseView
    
End Class
