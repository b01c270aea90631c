Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class IssueViewModel
    Public Async Function EnsureAllocatedToContactID_ContactLKLoadedAsync() As Task
        Dim msg = Await New ContactProxy(Me.UseMaster, False).ContactItemAsync(Me.AllocatedToContactID)
        ' On failure ContactLK keeps whatever value it already had.
        If msg.Success = True Then
            Me.ContactLK = New LKContactViewModel With {.LKContactModel = msg.Model}
        End If
    End Function
    Public Async Function EnsureCustomerID_CustomerLKLoadedAsync() As Task
        Dim msg = Await New CustomerProxy(Me.UseMaster, False).CustomerItemAsync(Me.CustomerID)
        If msg.Success = True Then
            Me.CustomerLK = New LKCustomerViewModel With {.LKCustomerModel = msg.Model}
        End If
    End Function

End Class
