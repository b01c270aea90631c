Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.ServiceModel.Description
Imports System.ServiceModel.Dispatcher
''' <summary>
''' Operation behaviour of the Tortenix services: an exception that an operation throws goes back to
''' the client as a FaultException carrying its message (the client's proxy rethrows faults as they
''' are), instead of faulting the channel with a bare server error.
''' </summary>
<AttributeUsage(AttributeTargets.Method Or AttributeTargets.Interface Or AttributeTargets.Class)>
Public Class SvcErrorHandlerBehaviourAttribute
    Inherits Attribute
    Implements IOperationBehavior

    Public Sub AddBindingParameters(operationDescription As OperationDescription, bindingParameters As BindingParameterCollection) Implements IOperationBehavior.AddBindingParameters
    End Sub

    Public Sub ApplyClientBehavior(operationDescription As OperationDescription, clientOperation As ClientOperation) Implements IOperationBehavior.ApplyClientBehavior
    End Sub

    Public Sub ApplyDispatchBehavior(operationDescription As OperationDescription, dispatchOperation As DispatchOperation) Implements IOperationBehavior.ApplyDispatchBehavior
        dispatchOperation.Invoker = New SvcErrorHandlerInvoker(dispatchOperation.Invoker, operationDescription.Name)
    End Sub

    Public Sub Validate(operationDescription As OperationDescription) Implements IOperationBehavior.Validate
    End Sub

    ''' <summary>
    '''  Invoker that turns an operation's exception into a fault
    ''' </summary>
    Private Class SvcErrorHandlerInvoker
        Implements IOperationInvoker

        Private ReadOnly originalInvoker As IOperationInvoker
        Private ReadOnly OperationName As String

        Public Sub New(originalInvoker As IOperationInvoker, OperationName As String)
            Me.originalInvoker = originalInvoker
            Me.OperationName = OperationName
        End Sub

        Public Function AllocateInputs() As Object() Implements IOperationInvoker.AllocateInputs
            Return originalInvoker.AllocateInputs
        End Function

        Public Function Invoke(instance As Object, inputs() As Object, ByRef outputs() As Object) As Object Implements IOperationInvoker.Invoke
            Try
                Return originalInvoker.Invoke(instance, inputs, outputs)
            Catch ex As FaultException
                Throw
            Catch ex As Exception
                Throw New FaultException(String.Format("{0}: {1}", OperationName, ex.Message))
            End Try
        End Function

        Public Function InvokeBegin(instance As Object, inputs() As Object, callback As AsyncCallback, state As Object) As IAsyncResult Implements IOperationInvoker.InvokeBegin
            Return originalInvoker.InvokeBegin(instance, inputs, callback, state)
        End Function

        Public Function InvokeEnd(instance As Object, ByRef outputs() As Object, result As IAsyncResult) As Object Implements IOperationInvoker.InvokeEnd
            Return originalInvoker.InvokeEnd(instance, outputs, result)
        End Function

        Public ReadOnly Property IsSynchronous As Boolean Implements IOperationInvoker.IsSynchronous
            Get
                Return originalInvoker.IsSynchronous
            End Get
        End Property
    End Class

End Class
