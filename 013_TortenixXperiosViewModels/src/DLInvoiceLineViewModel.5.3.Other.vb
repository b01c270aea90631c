Imports Tortenix.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ClientServices

Partial Public Class DLInvoiceLineViewModel

    ''' <summary>
    ''' Linked tables load one at a time in this order, and a table whose proxy is Nothing is
    ''' skipped. The first reply with ReturnStatus False is returned as it is, and no later
    ''' table is loaded.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        If DLInvoiceLineProxy.ContactLedgerProxy IsNot Nothing Then
            Dim result As ServerReplyContext = Await Me.LoadLinkedTableAsync(ContactLedgerProxy, "ContactLedgerProxy", "tblContactLedger")
            If result.ReturnStatus = False Then
                Return result
            End If
        End If

        If DLInvoiceLineProxy.ClientProxy IsNot Nothing Then
            Dim result As ServerReplyContext = Await Me.LoadLinkedTableAsync(ClientProxy, "ClientProxy", "tblClient")
            If result.ReturnStatus = False Then
                Return result
            End If
        End If

        If DLInvoiceLineProxy.TuitorEventProxy IsNot Nothing Then
            Dim result As ServerReplyContext = Await Me.LoadLinkedTableAsync(TuitorEventProxy, "TuitorEventProxy", "tblTuitorEvent")
            If result.ReturnStatus = False Then
                Return result
            End If
        End If

        If DLInvoiceLineProxy.EmployeeProxy IsNot Nothing Then
            Dim result As ServerReplyContext = Await Me.LoadLinkedTableAsync(EmployeeProxy, "EmployeeProxy", "tblEmployee")
            If result.ReturnStatus = False Then
                Return result
            End If
        End If

        If DLInvoiceLineProxy.CourseProxy IsNot Nothing Then
            Dim result As ServerReplyContext = Await Me.LoadLinkedTableAsync(CourseProxy, "CourseProxy", "tblCourse")
            If result.ReturnStatus = False Then
                Return result
            End If
        End If

        If DLInvoiceLineProxy.ActivityTypeProxy IsNot Nothing Then
            Dim result As ServerReplyContext = Await Me.LoadLinkedTableAsync(ActivityTypeProxy, "ActivityTypeProxy", "tblActivityType")
            If result.ReturnStatus = False Then
                Return result
            End If
        End If
        If DLInvoiceLineProxy.ActivityRateProxy IsNot Nothing Then
            Dim result As ServerReplyContext = Await Me.LoadLinkedTableAsync(ActivityRateProxy, "ActivityRateProxy", "tblActivityRate")
            If result.ReturnStatus = False Then
                Return result
            End If
        End If
        ' Success is reported when every present table loaded, and also when none was present.
        Return New ServerReplyContext() With {.ReturnStatus = True}
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' Both path arrays hold three entries in the same order. ClientGroupProxy stands
        ' against InvoiceProxy and empty strings stand against the first two. Keep the arrays
        ' the same length when adding a path.
        Dim ownerParentPaths As String() = {"DLInvoiceLineProxy", "ContactLedgerProxy", "InvoiceProxy"}
        Dim setParentPaths As String() = {"", "", "ClientGroupProxy"}

        Dim ActivityRateProxy As ActivityRateProxy
        ActivityRateProxy = Await LoadLookupData(Of ActivityRateProxy, LKActivityRateProxy)(ownerParentPaths, setParentPaths)

        ' Callers get True whatever LoadLookupData returned.
        Return True
    End Function

End Class
