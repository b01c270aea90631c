' Collects the messages of one database update together with a success flag that stays False until
' a caller sets it.
Option Explicit On
Option Strict On

Imports System.Runtime.Serialization
Imports System.ServiceModel


<DataContract()> _
Public Class DatabaseUpdateResult

    Public Sub New()
        DatabaseUpdateMessageList = New List(Of DatabaseUpdateMessage)()
        Successful = False
    End Sub

    <DataMember()>
    Public Property Successful As Boolean

    <DataMember()>
    Public Property DatabaseUpdateMessageList As List(Of DatabaseUpdateMessage)

    ''' <summary>
    ''' Appends in call order, and fails if the list property has been set to Nothing.
    ''' </summary>
    Public Sub AddDatabaseUpdateMessage(DatabaseUpdateMessage As DatabaseUpdateMessage)
        Me.DatabaseUpdateMessageList.Add(DatabaseUpdateMessage)
    End Sub

End Class
