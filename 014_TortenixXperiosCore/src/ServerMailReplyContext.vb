' A server reply carrying a list of Guids, which starts empty rather than Nothing.
Imports System.Runtime.Serialization
Imports System.Collections.Generic


<DataContract>
Public Class ServerMailReplyContext
    Inherits ServerReplyContext

    Public Sub New()
        ContactActivityItemsList = New List(Of Guid)
    End Sub

    <DataMember>
    Public Property ContactActivityItemsList As List(Of Guid)

    ''' <summary>
    ''' Copies only the outcome, error and result text of a model-list reply; its models are not
    ''' carried over and ContactActivityItemsList is left unchanged.
    ''' </summary>
    Public Sub FromServerModelListReplyContext(Of T As IBaseModel)(ByVal ServerModelListReplyContext As ServerModelListReplyContext(Of T))
        Me.Success = ServerModelListReplyContext.Success
        Me.ErrorContext = ServerModelListReplyContext.ErrorContext
        Me.ResultInformation = ServerModelListReplyContext.ResultInformation
    End Sub

End Class
