' Carries one imported debtor row: a Guid key and an account number.
Option Strict On

Public Class ImportDebtor
    Implements IImportLinkedList

    Public Property Debtor As Guid
    Public Property AccountNo As String
End Class
