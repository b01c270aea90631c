Imports System.ComponentModel
Imports System.Threading
Imports System.Xml.Serialization
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Enums
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceViewModel
    ''' <summary>
    ''' This overload always passes -1. A caller that needs a different argument must call the
    ''' overload directly.
    ''' </summary>
    Public Async Function EnsureDebtor_DebtorLKLoadedAsync() As System.Threading.Tasks.Task
        Await EnsureDebtor_DebtorLKLoadedAsync(-1)
    End Function

End Class
