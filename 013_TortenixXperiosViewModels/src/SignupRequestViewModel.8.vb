' Awaits loading of the view model's lookup data, which here is just the customer lookup.
Option Strict On
Option Explicit On
Option Infer On

Imports Tortenix.Xperios.Models

Partial Public Class SignupRequestViewModel
#Region "Looktables" 'Ensure Looktables

    Private Async Function EnsureLookupsLoadedAsync() As Task
        ' Awaited so callers continue only after the customer lookup has finished loading.
        Await EnsureCustomerID_CustomerLKLoadedAsync()
    End Function


#End Region
End Class
