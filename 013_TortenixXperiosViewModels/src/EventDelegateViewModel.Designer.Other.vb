Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class EventDelegateViewModel
    Public Overrides Async Function GetItemAsync(ID As Integer, IncludeDependantsMask As UInteger) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask

        If Not Await UpdateRequiredAsync() Then
            Return New ServerReplyContext()
        End If

        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        BeforeGetItem()

        Dim src As ServerModelReplyContext(Of EventDelegateModel) = Await New EventDelegateProxy(UseMaster, False).GetEventDelegateModelAsync(ID)

        If src.Success Then
            If src.Model Is Nothing Then
                src.ResultInformation = ""
                src.Success = False
                src.ErrorContext = New ErrorContext(String.Format("EventDelegate with ID {0} not found", ID), "", "")
                Return src.ToServerReplyContext()
            End If

            ItemModel = src.Model

            Await LoadLinkedTablesAsync()

            Await AfterGetItemAsync()

            Modified = False
        End If

        Return src.ToServerReplyContext()
    End Function

    Public Overrides Async Function UpdateItemModelAsync() As Task(Of ServerReplyContext)
        Dim src As ServerReplyContext = Await BeforeUpdateUserCodeAsync()

        If src.Success Then
            Dim Proxy As New EventDelegateProxy(UseMaster, False)

            src = Await Proxy.UpdateEventDelegateModelAsync(ItemModel)

            If src.Success Then
                src = Await AfterUpdateUserCodeAsync()

                If src.Success Then
                    Modified = False
                    Await UpdateLKDataAsync(Proxy)
                End If
            End If
        End If

        Return src

    End Function

    Public Overrides Function GetDataDependencyMask() As UInteger
        Dim Mask As UInteger = MyBase.GetDataDependencyMask()

        Mask = Mask Or DataDependencyMask.Enterprise
        Mask = Mask Or DataDependencyMask.TicketRate
        Mask = Mask Or DataDependencyMask.TicketStatus

        Return Mask
    End Function

    Public Overrides Async Function EnsureInvoiceTransID_DLInvoiceLKLoadedAsync() As Task
        Await MyBase.EnsureInvoiceTransID_DLInvoiceLKLoadedAsync()
    End Function


End Class
