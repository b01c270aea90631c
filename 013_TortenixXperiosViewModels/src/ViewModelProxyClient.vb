Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' The view models' reads of one record by its model's type name (DLReceiptViewModel.GetItemAsync),
''' each through the proxy of that record.
''' </summary>
Public NotInheritable Class ViewModelProxyClient

    ''' <summary>
    ''' Reads the record Request names (its key on Request.Model) through the proxy of ModelTypeName;
    ''' the reply holds the record read (GetItem).
    ''' </summary>
    Public Shared Async Function GetServerItemAsync(ModelTypeName As String, Request As ServerRequestContext) As Task(Of ServerItemReplyContext)
        Select Case ModelTypeName
            Case NameOf(DLReceiptModel)
                Using Proxy As New DLReceiptProxy
                    Dim Reply = Await Proxy.GetDLReceiptModelAsync(CType(Request.Model, DLReceiptModel).TransID)
                    Return New ServerItemReplyContext(Reply.ToServerReplyContext, Reply.Model)
                End Using
        End Select
        Dim NoRoute As New ServerItemReplyContext(New ServerReplyContext, Nothing)
        NoRoute.SetError("Get Server Item", "No record of type " & ModelTypeName & " is read here")
        Return NoRoute
    End Function

End Class

''' <summary>
''' The reply to a read of one record, with the record read.
''' </summary>
Public Class ServerItemReplyContext
    Inherits ServerReplyContext

    Private ReadOnly m_Item As IBaseModel

    Public Sub New(Reply As ServerReplyContext, Item As IBaseModel)
        Success = Reply.Success
        ErrorContext = Reply.ErrorContext
        ResultInformation = Reply.ResultInformation
        m_Item = Item
    End Sub

    ''' <summary>
    ''' True when the read failed.
    ''' </summary>
    Public ReadOnly Property ErrorFound As Boolean
        Get
            Return Not Success
        End Get
    End Property

    ''' <summary>
    ''' The record read, as T.
    ''' </summary>
    Public Function GetItem(Of T)() As T
        Return CType(CObj(m_Item), T)
    End Function

End Class
