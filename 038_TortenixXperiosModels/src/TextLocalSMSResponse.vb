' Maps a JSON SMS-send reply onto classes for System.Text.Json. Each JsonPropertyName attribute
' ties a property to its snake_case key, so renaming a property leaves the expected JSON
' unchanged. The root holds status, balance, cost, batch and count fields, one Message summary, a
' per-recipient list and an error list.
Imports System.Text.Json.Serialization
Public Class Message
    <JsonPropertyName("num_parts")>
    Public Property NumParts As Integer

    <JsonPropertyName("sender")>
    Public Property Sender As String

    <JsonPropertyName("content")>
    Public Property Content As String
End Class

Public Class MessageDetail
    <JsonPropertyName("id")>
    Public Property Id As String

    ''' <summary>
    ''' The recipient must arrive as a JSON number, because the default System.Text.Json options
    ''' reject a quoted value for a Long.
    ''' </summary>
    <JsonPropertyName("recipient")>
    Public Property Recipient As Long
End Class

''' <summary>
''' Brackets let the reserved word Error serve as a class name, and every reference to it needs them
''' too, as the Errors list shows.
''' </summary>
Public Class [Error]
    <JsonPropertyName("code")>
    Public Property Code As Integer

    <JsonPropertyName("message")>
    Public Property Message As String
End Class

Public Class TextLocalSMSResponse
    <JsonPropertyName("status")>
    Public Property Status As String

    <JsonPropertyName("balance")>
    Public Property Balance As Decimal

    <JsonPropertyName("batch_id")>
    Public Property BatchId As Long

    <JsonPropertyName("cost")>
    Public Property Cost As Integer

    <JsonPropertyName("num_messages")>
    Public Property NumMessages As Integer

    <JsonPropertyName("message")>
    Public Property Message As Message

    <JsonPropertyName("receipt_url")>
    Public Property ReceiptUrl As String

    <JsonPropertyName("custom")>
    Public Property Custom As String

    <JsonPropertyName("messages")>
    Public Property Messages As List(Of MessageDetail)

    <JsonPropertyName("errors")>
    Public Property Errors As List(Of [Error])
End Class
