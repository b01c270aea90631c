' Pairs a record ID with a position. Position is a Short, so it holds values from -32768 to 32767.
Option Explicit On
Option Strict On

Imports System.Runtime.Serialization
Imports System.ServiceModel

<DataContract()> _
Public Class dtoSortableRecordCardUpdate

    Public Sub New()

    End Sub

    <DataMember()>
    Public Property RecordID As Guid

    <DataMember()>
    Public Property Position As Short

End Class
