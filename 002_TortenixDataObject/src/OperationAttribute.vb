Imports System.ServiceModel.Channels
Imports System.ServiceModel.Description
Imports System.ServiceModel.Dispatcher

''' <summary>
''' Operation behaviour of the Tortenix data services: each call goes through the
''' TortenixOperationInspector, which sets the thread culture from the call's ConnectionContext.
''' </summary>
<AttributeUsage(AttributeTargets.Method)>
Public Class OperationAttribute
    Inherits Attribute
    Implements IOperationBehavior

    Public Sub AddBindingParameters(ByVal operationDescription As OperationDescription, ByVal bindingParameters As BindingParameterCollection) Implements IOperationBehavior.AddBindingParameters
    End Sub

    Public Sub ApplyClientBehavior(ByVal operationDescription As OperationDescription, ByVal clientOperation As ClientOperation) Implements IOperationBehavior.ApplyClientBehavior
    End Sub

    Public Sub ApplyDispatchBehavior(ByVal operationDescription As OperationDescription, ByVal dispatchOperation As DispatchOperation) Implements IOperationBehavior.ApplyDispatchBehavior
        dispatchOperation.Invoker = New TortenixOperationInspector(dispatchOperation.Invoker, operationDescription.DeclaringContract.Name, operationDescription.Name)
    End Sub

    Public Sub Validate(ByVal operationDescription As OperationDescription) Implements IOperationBehavior.Validate
    End Sub

End Class
