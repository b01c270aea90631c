' Holds one SQL parameter in serializable form: a name, a value in one of several typed slots, the
' value's type name and a direction. Each typed constructor fills its own slot and records the
' matching type name in ParameterDataType, so a reader can tell which slot holds the value. The
' other slots keep their defaults.
Imports Tortenix.Xperios.Core

<Runtime.Serialization.DataContract>
Public Class SQLParameterModel


    Public Sub New()

    End Sub


    Public Sub New(ParameterName As String, ParameterBooleanValue As Boolean, ParameterType As Type)
        Me.ParameterName = ParameterName
        Me.ParameterBooleanValue = ParameterBooleanValue
        ' GetType(Boolean).ToString gives "System.Boolean", the full type name stored for readers.
        ParameterDataType = GetType(Boolean).ToString
    End Sub
    Public Sub New(ParameterName As String, ParameterDateValue As Date, ParameterType As Type)
        Me.ParameterName = ParameterName
        Me.ParameterDateValue = ParameterDateValue
        ParameterDataType = GetType(Date).ToString
    End Sub
    Public Sub New(ParameterName As String, ParameterGuidValue As Guid, ParameterType As Type)
        Me.ParameterName = ParameterName
        Me.ParameterGuidValue = ParameterGuidValue
        ParameterDataType = GetType(Guid).ToString
    End Sub


    <Runtime.Serialization.DataMember>
    Public Property ParameterName As String
    <Runtime.Serialization.DataMember>
    Public Property ParameterBooleanValue As Boolean
    <Runtime.Serialization.DataMember>
    Public Property ParameterDateValue As Date
    <Runtime.Serialization.DataMember>
    Public Property ParameterGuidValue As Guid
    <Runtime.Serialization.DataMember>
    Public Property ParameterDataType As String
    ''' <summary>
    ''' The value of a parameter of any other type (a string or a number), as V5's reports
    ''' (049 TortenixReport) copy it from their SQL command, with its direction.
    ''' </summary>
    <Runtime.Serialization.DataMember>
    Public Property Value As Object
    ''' <summary>
    ''' Input unless set, matching the default direction of ADO.NET parameters.
    ''' </summary>
    <Runtime.Serialization.DataMember>
    Public Property Direction As ParameterDirection = ParameterDirection.Input
End Class
