' Five accessors each fetch the hire models that match one Guid key through a newly created
' HireProxy. Each passes the reply to LoadListAsync along with the caller's ClearList flag and
' then returns that same reply. The list load is awaited before lookups begin, so lookups never
' start until the list step has finished. Lookups run only when IsDependancyViewModel is False,
' and LookupsLoaded then takes the result of LoadLookupsAsync.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class HireViewModelCollection


#Region "Accessor Methods"
#Region "Term5InvoiceLineID"
    Public Async Function GetItemsByTerm5InvoiceLineIDAsync(ByVal Term5InvoiceLineID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.HireModel))
        ' A new proxy is built on every call from the current UseMaster value, so a change to
        ' UseMaster applies from the next fetch onward.
        Dim Returner As ServerModelListReplyContext(Of Models.HireModel) = Await New HireProxy(Me.UseMaster, False).GetHireModelListByTerm5InvoiceLineIDAsync(Term5InvoiceLineID)

        ' ClearList is False when omitted, and the reply is loaded into the collection before this
        ' method returns it.
        Await Me.LoadListAsync(Returner, ClearList)

        ' For a dependency view model this step is skipped, and LookupsLoaded keeps whatever value
        ' it already had.
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        ' Callers get the reply itself as well as the loaded collection.
        Return Returner
    End Function
#End Region

#Region "Term6InvoiceLineID"
    Public Async Function GetItemsByTerm6InvoiceLineIDAsync(ByVal Term6InvoiceLineID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.HireModel))
        ' The flow matches the Term5InvoiceLineID accessor, and only the proxy query differs.
        Dim Returner As ServerModelListReplyContext(Of Models.HireModel) = Await New HireProxy(Me.UseMaster, False).GetHireModelListByTerm6InvoiceLineIDAsync(Term6InvoiceLineID)

        Await Me.LoadListAsync(Returner, ClearList)

        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return Returner
    End Function
#End Region

#Region "ProgressedFrom"
    Public Async Function GetItemsByProgressedFromAsync(ByVal ProgressedFrom As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.HireModel))
        ' The flow is the same here, filtered by ProgressedFrom.
        Dim Returner As ServerModelListReplyContext(Of Models.HireModel) = Await New HireProxy(Me.UseMaster, False).GetHireModelListByProgressedFromAsync(ProgressedFrom)

        Await Me.LoadListAsync(Returner, ClearList)

        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return Returner
    End Function
#End Region

#Region "LeaveReason"
    Public Async Function GetItemsByLeaveReasonAsync(ByVal LeaveReason As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.HireModel))
        Dim Returner As ServerModelListReplyContext(Of Models.HireModel) = Await New HireProxy(Me.UseMaster, False).GetHireModelListByLeaveReasonAsync(LeaveReason)

        Await Me.LoadListAsync(Returner, ClearList)

        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return Returner
    End Function
#End Region

#Region "AdditionalInformationForm"
    Public Async Function GetItemsByAdditionalInformationFormAsync(ByVal AdditionalInformationForm As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.HireModel))
        ' The flow is the same again, and lookups still follow the list load.
        Dim Returner As ServerModelListReplyContext(Of Models.HireModel) = Await New HireProxy(Me.UseMaster, False).GetHireModelListByAdditionalInformationFormAsync(AdditionalInformationForm)

        Await Me.LoadListAsync(Returner, ClearList)

        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return Returner
    End Function
#End Region
#End Region

End Class
