' Wraps a WCF operation invoker so that a synchronous call runs under the culture carried in its
' ConnectionContext argument. Invoke scans the inputs for a ConnectionContext, sets the current
' thread's culture from its Culture name, calls the wrapped invoker, and restores the earlier
' culture in a Finally block even when the call throws. Input allocation, IsSynchronous and the
' asynchronous begin/end pair pass straight to the wrapped invoker, so asynchronous calls keep the
' thread's existing culture.
Imports System.ServiceModel.Dispatcher

Public Class TortenixOperationInspector
    Implements IOperationInvoker

    Private originalInvoker As IOperationInvoker
    Private OperationName As String
    Private ServiceName As String

    Public Sub New(ByVal originalInvoker As IOperationInvoker, ByVal ServiceName As String, ByVal OperationName As String)
        Me.originalInvoker = originalInvoker
        Me.OperationName = OperationName
        Me.ServiceName = ServiceName

    End Sub

    Public Function AllocateInputs() As Object() Implements IOperationInvoker.AllocateInputs
        Return originalInvoker.AllocateInputs
    End Function

    Public Function Invoke(ByVal instance As Object, ByVal inputs() As Object, ByRef outputs() As Object) As Object Implements IOperationInvoker.Invoke
        '//------------------------------------------------------------------
        Dim ConnectionKey As Nullable(Of Guid)
        ' Captured before any change so the Finally block can put the thread back; the same thread
        ' may serve later calls.
        Dim OriginalCulture As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture

        '//------------------------------------------------------------------
        ConnectionKey = Nothing
        '//------------------------------------------------------------------
        '/// Find connection object
        For Each x As Object In inputs
            If TypeOf x Is ConnectionContext Then
                With DirectCast(x, ConnectionContext)
                    ' Constructing a CultureInfo from an unrecognised name throws before the
                    ' wrapped invoker runs, and in that case the culture has not been changed yet.
                    System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(.Culture)
                    ConnectionKey = .ConnectionKey
                End With
                ' Only the first ConnectionContext is used; when none is present, the call runs
                ' under the thread's current culture.
                Exit For
            End If
        Next
        Dim Result As Object
        Try
            Result = originalInvoker.Invoke(instance, inputs, outputs)
        Finally
            System.Threading.Thread.CurrentThread.CurrentCulture = OriginalCulture
        End Try

        Return Result
    End Function

    Public Function InvokeBegin(ByVal instance As Object, ByVal inputs() As Object, ByVal callback As System.AsyncCallback, ByVal [state] As Object) As System.IAsyncResult Implements IOperationInvoker.InvokeBegin
        Return originalInvoker.InvokeBegin(instance, inputs, callback, [state])
    End Function

    Public Function InvokeEnd(ByVal instance As Object, ByRef outputs() As Object, ByVal result As System.IAsyncResult) As Object Implements IOperationInvoker.InvokeEnd
        Return originalInvoker.InvokeEnd(instance, outputs, result)
    End Function

    Public ReadOnly Property IsSynchronous As Boolean Implements IOperationInvoker.IsSynchronous
        Get
            Return originalInvoker.IsSynchronous
        End Get
    End Property

 
End Class
