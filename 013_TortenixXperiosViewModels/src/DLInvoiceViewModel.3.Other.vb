Imports System.ComponentModel
Imports Tortenix.Xperios.ClientWebService
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Threading

Partial Public Class DLInvoiceViewModel
        ' Only the proxy's CLGIPLink reaches the base method. A null proxy raises
        ' NullReferenceException here, before anything is awaited.
        Await MyBase.UpdateLKDataAsync(DLInvoiceProxy.CLGIPLink)

End Class
