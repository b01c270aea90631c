''' <summary>
''' Adds a DataSet to a server reply; the copying constructor takes over another reply's outcome,
''' error and result text but leaves the DataSet empty.
''' </summary>
Public Class ServerDataSetReplyContext
    Inherits ServerReplyContext


    Public Sub New()
    End Sub

    Public Sub New(ByVal ServerReplyContext As ServerReplyContext)
        Me.Success = ServerReplyContext.Success
        Me.ErrorContext = ServerReplyContext.ErrorContext
        Me.ResultInformation = ServerReplyContext.ResultInformation
        Me.DataSet = Nothing
    End Sub

    <Runtime.Serialization.DataMember>
    Public Property DataSet As System.Data.DataSet

End Class
